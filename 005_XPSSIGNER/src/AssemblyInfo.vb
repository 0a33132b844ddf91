Imports System.Runtime.CompilerServices

' The signer's tests call the members that carry its rules, most of them Friend or Private.
<Assembly: InternalsVisibleTo("XPSSIGNER.Tests")>
