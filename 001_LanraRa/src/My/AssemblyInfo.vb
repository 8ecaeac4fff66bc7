' The library's Friend helpers are tested from the tests project.
<Assembly: Global.System.Runtime.CompilerServices.InternalsVisibleTo("Tests")>
