' The tests of ValidaNET reach the routines of MOD_General, a Friend module.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("ValidaNET.Tests")>
