Imports System.Runtime.InteropServices

' GlobalSubs.ELLEVIOGuid names the shared data folder after this GUID: it must never change.
<Assembly: Guid("6f1c2a4e-3b8d-4e57-9a1f-2c7d5e8b9a30")>
<Assembly: ComVisible(False)>
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("ELLEVIO.Tests")>
