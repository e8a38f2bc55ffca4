Imports System.Runtime.CompilerServices

' The tests reach the hosts and the connection classes, which are Friend.
<Assembly: InternalsVisibleTo("Communications.Tests")>
<Assembly: InternalsVisibleTo("ccTool.Tests")>
