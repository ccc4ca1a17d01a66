' The tests reach Module1 and the designer's controls, which are Friend.
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("WelvoVex.Tests")>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("SqlServer.Tests")>
