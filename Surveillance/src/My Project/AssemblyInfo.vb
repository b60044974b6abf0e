' The tests drive the screens through their own controls (Friend).
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Surveillance.Tests")>
