' The program's tests drive its forms and shared state.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Program.Tests")>
