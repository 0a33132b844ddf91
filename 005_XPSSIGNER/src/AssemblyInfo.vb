Imports System.Runtime.CompilerServices

' The signer's tests call the members that carry its rules, most of them Friend or Private.
<Assembly: InternalsVisibleTo("XPSSIGNER.Tests")>

' The signer's version, which UpdateSchemaDB brings SignDB.mdb up to at the start (E_Files came with 2.6).
<Assembly: System.Reflection.AssemblyVersion("2.6.0.0")>
