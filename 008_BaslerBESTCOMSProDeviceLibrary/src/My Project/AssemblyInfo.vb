Imports System.Runtime.CompilerServices

<Assembly: InternalsVisibleTo("DeviceLibrary.Tests")>
