' The engine's part and no more (the engine is a host program, not rebuilt): it creates the module by
' its ProgId, starts it, reads its identity, opens an explorer, asks whether each section named on the
' command line is licensed, and shuts the module down.
Imports ElnetoInterfaceEngine

Module Program
    Private Class Engine
        Implements IEngineAPI
    End Class

    Sub Main(ByVal args() As String)
        Dim m As IModuleAPI = CType(CreateObject("CEliminateDuplicates_NET.CEliminateDuplicates"), IModuleAPI)
        m.YSStartup(New Engine)
        Console.WriteLine("Key: " & m.Key)
        Console.WriteLine("RegistryName: " & m.RegistryName)
        Console.WriteLine("FriendlyName: " & m.FriendlyName)
        Console.WriteLine("User: " & m.User)
        Console.WriteLine("Version: " & m.Version)
        m.YSExplorerOpen(Nothing)
        For Each section In args
            Console.WriteLine(section & ": " & m.YSSendMessage(section))
        Next
        m.YSShutdown()
    End Sub
End Module
