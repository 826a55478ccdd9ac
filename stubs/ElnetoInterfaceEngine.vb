' Stand-in for the host engine's interface library, ElnetoInterfaceEngine: the types through which the
' engine drives a module. Only what CEliminateDuplicates uses.
Imports HookLibrary
Imports Microsoft.Office.Interop

Namespace ElnetoInterfaceEngine
    ''' <summary>The engine itself; it is handed in at startup and none of its members is called.</summary>
    Public Interface IEngineAPI
    End Interface

    Public Interface IModuleAPI
        ReadOnly Property Key() As String
        ReadOnly Property RegistryName() As String
        ReadOnly Property FriendlyName() As String
        ReadOnly Property User() As String
        ReadOnly Property Version() As String
        Function YSStartup(ByRef Engine As Object) As Integer
        Function YSShutdown() As Integer
        Function YSSendMessage(ByRef theMessage As String) As String
        Function YSExplorerOpen(ByVal explorer As Outlook.Explorer) As Integer
        Function YSExplorerClose(ByVal explorer As Outlook.Explorer) As Integer
        Function YSExplorerActivate(ByVal explorer As Outlook.Explorer) As Integer
        Function YSExplorerDeactivate(ByVal explorer As Outlook.Explorer) As Integer
        Function YSInspectorOpen(ByVal inspector As Outlook.Inspector) As Integer
        Function YSInspectorClose(ByVal inspector As Outlook.Inspector) As Integer
        Function YSInspectorActivate(ByVal inspector As Outlook.Inspector) As Integer
        Function YSInspectorDeactivate(ByVal inspector As Outlook.Inspector) As Integer
        Function YSButtonAction(ByRef buttonId As Integer, ByRef CancelDefault As Boolean) As Integer
        Function YSMenuAction(ByRef menuId As Integer, ByRef CancelDefault As Boolean) As Integer
        Function YSHotkeyAction(ByRef theHotkey As KeyStroke) As Integer
        Function YSItemEvent(ByRef EventSelector As EventSelectors.EventSelectorType, ByRef item As Object, ByRef Cancel As Boolean, ByRef folderEntryId As String, ByRef folderStoreId As String) As Integer
    End Interface
End Namespace

Namespace ElnetoInterfaceEngine.EventSelectors
    ''' <summary>Which item event the engine reports; no value of it is read here.</summary>
    Public Class EventSelectorType
    End Class
End Namespace

Namespace HookLibrary
    ''' <summary>Stand-in for HookLibrary's hotkey; no member of it is read here.</summary>
    Public Class KeyStroke
    End Class
End Namespace
