' The tests drive the program's own web-service layer (WebSerMethod, GlobalParam).
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Main.Tests")>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Orders.Tests")>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Reports.Tests")>
