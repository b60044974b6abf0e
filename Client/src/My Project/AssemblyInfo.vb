' The tests drive the program's own modules (GlobalParam, WebSerMethod), which are Friend.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Client.Tests")>
