' The tests reach the program's Friend modules (AppGlobals' launcher table).
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Parts.Tests")>
