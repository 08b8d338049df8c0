' The tests reach the library's Friend modules (SecurityProbe).
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Parts.Tests")>
