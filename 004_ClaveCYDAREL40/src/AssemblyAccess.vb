' DrataLor joins its Estructuras.celHorarioHabil to ModelTypes.WorkScheduleRule, and the tests
' reach the Friend module's types.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("DrataLor")>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Parts.Tests")>
