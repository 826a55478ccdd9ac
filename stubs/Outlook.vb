' Stand-in for Microsoft.Office.Interop.Outlook (Outlook itself is the host, not rebuilt): the window
' types that the engine hands to a module. No member of them is used.
Namespace Microsoft.Office.Interop.Outlook
    Public Interface Explorer
    End Interface

    Public Interface Inspector
    End Interface
End Namespace
