' Connects a set of duplicate-eliminator add-ins to a host engine through IModuleAPI. The host
' passes its engine in at startup, reads the identity properties, forwards Outlook explorer,
' inspector and UI events, and finally calls shutdown. At startup the add-in id is written to the
' application settings, and Key reads it back from there. On every explorer open, default settings
' for each eliminator are seeded, but only once. YSSendMessage answers "True" or "False" for
' whether a named add-in is licensed: it scans the .lic files in the application folder, maps each
' file's text to an add-in name and id, and checks trial days or the key through CActivation.
Imports HookLibrary
Imports ElnetoInterfaceEngine.EventSelectors
Imports Microsoft.Office.Interop
Imports EliminateDuplicates.Globals_Renamed
Imports ElnetoShared
Imports ElnetoShared.CYSUtil
Imports ElnetoInterfaceEngine
Imports ElnetoInterfaceEngine.ElnetoShared
Imports ElnetoRegistration

''' <summary>
''' The ProgId attribute sets the COM name this class is registered under. The IModuleAPI members
''' are declared Private, so callers can reach them only through the interface.
''' </summary>
<System.Runtime.InteropServices.ProgId("CEliminateDuplicates_NET.CEliminateDuplicates")> Public Class CEliminateDuplicates
    Implements IModuleAPI

    ''' <summary>
    ''' Id of the bundle itself. It is saved to settings at startup, it is the fallback value for
    ''' Key, and it is handed to CActivation when a bundle licence file matches.
    ''' </summary>
    Private Const m_addInId As Integer = 32
    ''' <summary>
    ''' The host engine is stored by YSStartup and released again by YSShutdown and by finalization.
    ''' </summary>
    Private m_engine As IEngineAPI

    Private Sub Class_Terminate_Renamed()
        m_engine = Nothing
    End Sub
    ''' <summary>
    ''' When the object is collected, the engine reference is dropped before the base finalizer
    ''' runs.
    ''' </summary>
    Protected Overrides Sub Finalize()
        Class_Terminate_Renamed()
        MyBase.Finalize()
    End Sub

    Private ReadOnly Property IModuleAPI_Key() As String Implements IModuleAPI.Key
        Get
            ' Reads the AddInId value that YSStartup saves under this same section name. Before
            ' any startup has saved it, the constant 32 is returned instead.
            IModuleAPI_Key = GetSetting(YSUtil_GetAppTitle, Me.IModuleAPI_RegistryName, "AddInId", m_addInId)
        End Get
    End Property

    Private ReadOnly Property IModuleAPI_RegistryName() As String Implements IModuleAPI.RegistryName
        Get
            IModuleAPI_RegistryName = "EliminateDuplicates"
        End Get
    End Property

    Private ReadOnly Property IModuleAPI_FriendlyName() As String Implements IModuleAPI.FriendlyName
        Get
            IModuleAPI_FriendlyName = "Eliminate Duplicates"
        End Get
    End Property

    Private ReadOnly Property IModuleAPI_User() As String Implements IModuleAPI.User
        Get
            IModuleAPI_User = YSUtil_GetUserNameFromVolumeLicenses()
        End Get
    End Property

    Private ReadOnly Property IModuleAPI_Version() As String Implements IModuleAPI.Version
        Get
            ' Assembly version in four-part dotted form, converted to a string.
            IModuleAPI_Version = My.Application.Info.Version.ToString
        End Get
    End Property

    Private Function IModuleAPI_YSStartup(ByRef Engine As Object) As Integer Implements IModuleAPI.YSStartup
        ' Any error shows a message box and is then cleared. No result is ever assigned, so the
        ' host always receives 0.
        On Error GoTo ErrorHandler
        ' Only the first engine passed in is kept. A repeated startup call leaves the existing
        ' reference in place.
        If m_engine Is Nothing Then
            m_engine = CType(Engine, IEngineAPI)
        End If

        WriteToLog("EliminateDuplicates.YSStartup", "Location: " & YSUtil_GetAppTitle())
        ' Uses the literal section "EliminateDuplicates", which matches what RegistryName returns,
        ' so Key finds this value afterwards.
        SaveSetting(YSUtil_GetAppTitle, "EliminateDuplicates", "AddInId", m_addInId)
        WriteToLog("EliminateDuplicates.YSStartup", "Location (again): " & YSUtil_GetAppTitle())

        Exit Function
ErrorHandler:
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, vbOKOnly, "EliminateDuplicates.Startup")
        Err.Clear()
    End Function

    Private Function IModuleAPI_YSShutdown() As Integer Implements IModuleAPI.YSShutdown
        On Error GoTo ErrorHandler

        ' The MAPI utilities object is created late-bound from its ProgID. Its Cleanup runs before
        ' the shutdown message is logged and before the engine is released.
        Dim mapiUtils As Redemption.MAPIUtils = CType(CreateObject("SSOutlook.SSMAPIUtils"), Redemption.MAPIUtils)
        mapiUtils.Cleanup()
        mapiUtils = Nothing

        Dim log As New CLog()
        log.SaveMessage(m_section, "Shutdown", m_section & " is stopping", False)
        log = Nothing

        m_engine = Nothing

        Exit Function

ErrorHandler:
        ' The error is shown but not cleared, and the function returns 0 whether or not shutdown
        ' completed.
        YSUtil_MsgBox("Error ocurred during shutdown.  Reason: " & Err.Description, MsgBoxResult.Ok, m_section & ".YSShutdown")
    End Function

    ''' <summary>
    ''' theMessage is the registry-style add-in name to check, such as "DuplicateTasks" style names
    ''' like "DuplicateEliminatorTasks". Returns the string "True" only when a matching .lic file is
    ''' found and its licence is active.
    ''' </summary>
    Private Function IModuleAPI_YSSendMessage(ByRef theMessage As String) As String Implements IModuleAPI.YSSendMessage
        ' Progress marker that the error handler reports. Each step sets an even value, so the
        ' number shows the last step reached, for example 16 when reading a file inside the loop
        ' fails.
        Dim lineOfCode As Integer = 2
        On Error GoTo ErrorHandler

        Dim fileList = New CFileList
        Dim i As Integer
        Dim l As String
        Dim addin As String
        Dim addonId As Integer
        Dim al As CActivation
        lineOfCode = 4
        fileList.FileNameMask = "*.lic"
        lineOfCode = 6
        fileList.FolderName = My.Application.Info.DirectoryPath
        lineOfCode = 8
        ' Default answer. It stays "False" when there are no .lic files, when no file's text
        ' matches theMessage, or when the matching licence is neither in trial nor verified.
        IModuleAPI_YSSendMessage = "False"
        lineOfCode = 10
        WriteToLog("GetAddInFriendlyName", "Looking for " & My.Application.Info.DirectoryPath & "\*.lic")
        lineOfCode = 12
        WriteToLog("GetAddInFriendlyName", "Found " & fileList.FileCount() & " candidates")
        lineOfCode = 14
        ' FileCount is zero when the folder has no .lic files. In that case the loop body never
        ' runs and "False" is returned.
        For i = 0 To fileList.FileCount() - 1
            lineOfCode = 16
            WriteToLog("GetAddInFriendlyName", "Checking " & fileList.FileName(i))
            ' Cleared for every file, so a file whose text matches no Case cannot reuse the name
            ' found for an earlier file.
            addin = ""
            ' The whole file, minus one trailing CRLF, is the product title that is matched below.
            l = ReadContents(My.Application.Info.DirectoryPath & "\" & fileList.FileName(i))
            ' Maps the licence text to an add-in name and id. For example, a file reading
            ' "Duplicate Tasks Eliminator" gives addonId 15 and addin "DuplicateEliminatorTasks".
            ' Two different texts both map to the bundle, with id m_addInId.
            Select Case l
                Case "Duplicate Appointments Eliminator"
                    addonId = 8
                    addin = "DuplicateAppointmentsEliminator"
                Case "Duplicate Contacts Eliminator"
                    addonId = 9
                    addin = "DuplicateContactsEliminator"
                Case "Duplicate Email Eliminator"
                    addonId = 10
                    addin = "DuplicateEmailEliminator"
                Case "Duplicate Email Eliminator Across Folders"
                    addonId = 11
                    addin = "DuplicateEliminatorAcross"
                Case "Duplicate Journals Eliminator"
                    addonId = 12
                    addin = "DuplicateEliminatorJournals"
                Case "Duplicate Notes Eliminator"
                    addonId = 13
                    addin = "DuplicateEliminatorNotes"
                Case "Duplicate Posts Eliminator"
                    addonId = 14
                    addin = "DuplicateEliminatorPosts"
                Case "Duplicate Tasks Eliminator"
                    addonId = 15
                    addin = "DuplicateEliminatorTasks"
                Case "Duplicate Eliminator Bundle", "Eliminator Bundle"
                    addonId = m_addInId
                    addin = "DuplicateEliminatorBundle"
            End Select

            ' Matching is on the mapped name, not the file text. A host asking for
            ' "DuplicateContactsEliminator" matches a file that reads "Duplicate Contacts
            ' Eliminator".
            If addin = theMessage Then
                al = New CActivation(addin, addonId)
                IModuleAPI_YSSendMessage = "False"
                ' A trial licence counts only while days remain. With 0 days left the code falls
                ' through to Exit For and returns "False". A non-trial licence is accepted when
                ' its key verifies.
                If al.IsInTrialMode() Then
                    If al.DaysLeftInTrial() > 0 Then
                        Return "True"
                    End If
                Else
                    If al.VerifyKey Then
                        Return "True"
                    End If
                End If

                ' The search stops at the first matching file even if it is not licensed, so later
                ' .lic files with the same text are never checked.
                Exit For
            End If
        Next

        Exit Function

' Shows the step marker and the current stack trace in two message boxes. The function returns
' whatever was assigned before the error: "False" from step 8 on, or Nothing if the error happened
' earlier.
ErrorHandler:
        YSUtil_MsgBox("Error occurred at line " & lineOfCode & ".  Reason: " & Err.Description, MsgBoxResult.Ok, "EliminateDuplicates.SendMessage")
        YSUtil_MsgBox("Stack: " & Environment.StackTrace, MsgBoxResult.Ok, "EliminateDuplicates.SendMessage")
    End Function

    ''' <summary>
    ''' Reads a licence file as text for the title match in YSSendMessage.
    ''' </summary>
    Private Function ReadContents(ByRef filePath As String) As String
        Dim objReader As System.IO.StreamReader

        On Error GoTo Handler

        objReader = My.Computer.FileSystem.OpenTextFileReader(filePath)
        Dim s As String = objReader.ReadToEnd()
        ' Removes exactly one trailing CRLF. "Duplicate Notes Eliminator" followed by CRLF becomes
        ' the bare title, but a file ending in two CRLFs keeps one and so matches no Case.
        If s.EndsWith(vbCrLf) Then
            ReadContents = s.Substring(0, Len(s) - 2)
        Else
            ReadContents = s
        End If
        objReader.Close()

        Exit Function

Handler:
        ' On a read failure a message box is shown and Nothing is returned. Nothing equals none of
        ' the Case texts, so that file contributes no add-in name.
        YSUtil_MsgBox("Error occurred.  Reason: " & Err.Description, MsgBoxResult.Ok, m_section & ".ReadContacts (" & filePath & ")")
    End Function

    Private Function IModuleAPI_YSExplorerOpen(ByVal explorer As Outlook.Explorer) As Integer Implements IModuleAPI.YSExplorerOpen
        ' Runs on every explorer open. After the first run, EnsureSettings only reads one setting
        ' and returns. The function itself returns 0.
        EnsureSettings()
    End Function

    ''' <summary>
    ''' This and the following explorer, inspector, button, menu, hotkey and item handlers do
    ''' nothing and return 0. They do not set CancelDefault or Cancel, so those stay at the values
    ''' the caller passed in.
    ''' </summary>
    Private Function IModuleAPI_YSExplorerClose(ByVal explorer As Outlook.Explorer) As Integer Implements IModuleAPI.YSExplorerClose

    End Function
    Private Function IModuleAPI_YSExplorerActivate(ByVal explorer As Outlook.Explorer) As Integer Implements IModuleAPI.YSExplorerActivate

    End Function
    Private Function IModuleAPI_YSExplorerDeactivate(ByVal explorer As Outlook.Explorer) As Integer Implements IModuleAPI.YSExplorerDeactivate

    End Function
    Private Function YSInspectorDeactivate(ByVal inspector As Outlook.Inspector) As Integer

    End Function
    Private Function IModuleAPI_YSInspectorOpen(ByVal inspector As Outlook.Inspector) As Integer Implements IModuleAPI.YSInspectorOpen

    End Function
    Private Function IModuleAPI_YSInspectorClose(ByVal inspector As Outlook.Inspector) As Integer Implements IModuleAPI.YSInspectorClose

    End Function
    Private Function IModuleAPI_YSInspectorActivate(ByVal inspector As Outlook.Inspector) As Integer Implements IModuleAPI.YSInspectorActivate

    End Function
    Private Function IModuleAPI_YSInspectorDeactivate(ByVal inspector As Outlook.Inspector) As Integer Implements IModuleAPI.YSInspectorDeactivate

    End Function
    Private Function IModuleAPI_YSButtonAction(ByRef buttonId As Integer, ByRef CancelDefault As Boolean) As Integer Implements IModuleAPI.YSButtonAction

    End Function
    Private Function IModuleAPI_YSMenuAction(ByRef menuId As Integer, ByRef CancelDefault As Boolean) As Integer Implements IModuleAPI.YSMenuAction

    End Function
    Private Function IModuleAPI_YSHotkeyAction(ByRef theHotkey As KeyStroke) As Integer Implements IModuleAPI.YSHotkeyAction

    End Function
    Private Function IModuleAPI_YSItemEvent(ByRef EventSelector As EventSelectorType, ByRef item As Object, ByRef Cancel As Boolean, ByRef folderEntryId As String, ByRef folderStoreId As String) As Integer Implements IModuleAPI.YSItemEvent

    End Function
    ''' <summary>
    ''' A new CLog is created for each message and written under m_section, with functionName as the
    ''' entry name.
    ''' </summary>
    Private Sub WriteToLog(ByRef functionName As String, ByRef msg As String)
        Dim log As New CLog()
        log.SaveMessage(m_section, functionName, msg, False)
        log = Nothing
    End Sub

    ''' <summary>
    ''' Seeds default settings only once. MaxDuplicates reading back as -1, the supplied default,
    ''' means it was never saved, and that gates the whole block.
    ''' </summary>
    Private Sub EnsureSettings()
        If CInt(GetSetting(YSUtil_GetAppTitle, "EliminateDuplicates", "MaxDuplicates", -1)) = -1 Then
            ' The sentinel is written first. If a later SaveSetting throws (this method has no
            ' handler), the remaining defaults are not retried on later explorer opens, because
            ' MaxDuplicates is no longer -1.
            SaveSetting(YSUtil_GetAppTitle, "EliminateDuplicates", "MaxDuplicates", 1000)

            ' The eight section names written below match the non-bundle add-in names in
            ' YSSendMessage. Each section starts with FolderCount 0, DuplicatesDelete "True" and
            ' DuplicatesMove "False", followed by its own Include flags stored as the strings
            ' "True" or "False".
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEmailEliminator", "FolderCount", 0)
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEmailEliminator", "DuplicatesDelete", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEmailEliminator", "DuplicatesMove", "False")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEmailEliminator", "IncludeSubject", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEmailEliminator", "IncludeBody", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEmailEliminator", "IncludeAttachmentsCount", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEmailEliminator", "IncludeSenderName", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEmailEliminator", "IncludeImportance", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEmailEliminator", "IncludeSentTime", "False")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEmailEliminator", "IncludeReceivedTime", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEmailEliminator", "IncludeRecipientsName", "False")

            ' Contacts default to name, company, both addresses, business phone and fax set to
            ' "True". Notes area, email address, home and mobile phone and FileAs are set to
            ' "False".
            SaveSetting(YSUtil_GetAppTitle, "DuplicateContactsEliminator", "FolderCount", 0)
            SaveSetting(YSUtil_GetAppTitle, "DuplicateContactsEliminator", "DuplicatesDelete", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateContactsEliminator", "DuplicatesMove", "False")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateContactsEliminator", "IncludeFirstName", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateContactsEliminator", "IncludeLastName", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateContactsEliminator", "IncludeCompanyName", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateContactsEliminator", "IncludeBusinessAddress", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateContactsEliminator", "IncludeHomeAddress", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateContactsEliminator", "IncludeBusinessTelephone", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateContactsEliminator", "IncludeBusinessFax", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateContactsEliminator", "IncludeNotesArea", "False")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateContactsEliminator", "IncludeEmailAddress", "False")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateContactsEliminator", "IncludeHomePhone", "False")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateContactsEliminator", "IncludeMobilePhone", "False")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateContactsEliminator", "IncludeFileAs", "False")

            ' All appointment Include flags default to "True".
            SaveSetting(YSUtil_GetAppTitle, "DuplicateAppointmentsEliminator", "FolderCount", 0)
            SaveSetting(YSUtil_GetAppTitle, "DuplicateAppointmentsEliminator", "DuplicatesDelete", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateAppointmentsEliminator", "DuplicatesMove", "False")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateAppointmentsEliminator", "IncludeSubject", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateAppointmentsEliminator", "IncludeLocation", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateAppointmentsEliminator", "IncludeStart", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateAppointmentsEliminator", "IncludeEnd", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateAppointmentsEliminator", "IncludeBody", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateAppointmentsEliminator", "IncludeCategories", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateAppointmentsEliminator", "IncludeRecurrenceState", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateAppointmentsEliminator", "IncludeRequiredAttendees", "True")

            ' All task Include flags default to "True".
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorTasks", "FolderCount", 0)
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorTasks", "DuplicatesDelete", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorTasks", "DuplicatesMove", "False")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorTasks", "IncludeSubject", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorTasks", "IncludeDueDate", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorTasks", "IncludeStartDate", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorTasks", "IncludeStatus", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorTasks", "IncludeImportance", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorTasks", "IncludePercentComplete", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorTasks", "IncludeOwner", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorTasks", "IncludeBody", "True")

            ' Notes get only three Include flags (subject, color and body), all set to "True".
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorNotes", "FolderCount", 0)
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorNotes", "DuplicatesDelete", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorNotes", "DuplicatesMove", "False")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorNotes", "IncludeSubject", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorNotes", "IncludeColor", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorNotes", "IncludeBody", "True")

            ' All journal Include flags default to "True".
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorJournals", "FolderCount", 0)
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorJournals", "DuplicatesDelete", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorJournals", "DuplicatesMove", "False")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorJournals", "IncludeSubject", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorJournals", "IncludeBody", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorJournals", "IncludeAttachmentsCount", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorJournals", "IncludeCategories", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorJournals", "IncludeStart", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorJournals", "IncludeEnd", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorJournals", "IncludeContactNames", "True")

            ' Posts differ from email: SentTime is "True" and ReceivedTime is "False", and there
            ' is no RecipientsName flag.
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorPosts", "FolderCount", 0)
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorPosts", "DuplicatesDelete", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorPosts", "DuplicatesMove", "False")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorPosts", "IncludeSubject", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorPosts", "IncludeBody", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorPosts", "IncludeAttachmentsCount", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorPosts", "IncludeSenderName", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorPosts", "IncludeImportance", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorPosts", "IncludeSentTime", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorPosts", "IncludeReceivedTime", "False")

            ' The across-folders section receives the same Include flags and values as
            ' DuplicateEmailEliminator.
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorAcross", "FolderCount", 0)
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorAcross", "DuplicatesDelete", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorAcross", "DuplicatesMove", "False")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorAcross", "IncludeSubject", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorAcross", "IncludeBody", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorAcross", "IncludeAttachmentsCount", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorAcross", "IncludeSenderName", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorAcross", "IncludeImportance", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorAcross", "IncludeSentTime", "False")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorAcross", "IncludeReceivedTime", "True")
            SaveSetting(YSUtil_GetAppTitle, "DuplicateEliminatorAcross", "IncludeRecipientsName", "False")
        End If
    End Sub

End Class
