Imports ElnetoInterfaceEngine
Imports ElnetoShared

''' <summary>
''' Each job of the module, driven through IModuleAPI as the engine drives it. Every test starts from
''' no stored settings and no .lic files in the folder where the module looks for them.
''' </summary>
Public Class ModuleTests
    Implements IDisposable

    ''' <summary>
    ''' An empty engine. The tests pass it to YSStartup only so that they can check, by reference
    ''' with Assert.Same, which engine the module keeps.
    ''' </summary>
    Private Class Engine
        Implements IEngineAPI
    End Class

    ''' <summary>
    ''' xUnit builds a new ModuleTests for each test, so each test gets a module made after the
    ''' cleanup in the constructor.
    ''' </summary>
    Private ReadOnly m As IModuleAPI
    ' The module's own folder: the test host copies each assembly to a folder of its own.
    Private ReadOnly folder As String = IO.Path.GetDirectoryName(GetType(EliminateDuplicates.CEliminateDuplicates).Assembly.Location)

    ''' <summary>
    ''' DeleteSetting throws ArgumentException when there is no stored section under the app title
    ''' yet, as on a first run, so that case is ignored.
    ''' </summary>
    Public Sub New()
        Try
            DeleteSetting(YSUtil_GetAppTitle)
        Catch ex As ArgumentException
        End Try
        ' Dispose also runs here, so .lic files left in the folder by an earlier aborted run
        ' cannot leak into this test.
        Dispose()
        m = CType(CreateObject("CEliminateDuplicates_NET.CEliminateDuplicates"), IModuleAPI)
    End Sub

    ''' <summary>
    ''' xUnit calls this after each test. It removes every .lic file in the module's folder,
    ''' including the ones WriteLicence made.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f In IO.Directory.GetFiles(folder, "*.lic")
            IO.File.Delete(f)
        Next
    End Sub

    ''' <summary>Runs the call and returns what it wrote to standard output and standard error.</summary>
    Private Shared Function Output(ByVal action As Action) As String
        ' One writer takes both streams, so the lines keep their order. For example, the message
        ' box text on standard error stays next to the log lines on standard output.
        Dim w As New IO.StringWriter, out = Console.Out, err = Console.Error
        Console.SetOut(w)
        Console.SetError(w)
        ' Finally puts the real streams back even when an assertion inside the action throws.
        ' Without it, later tests would write into this writer.
        Try
            action()
        Finally
            Console.SetOut(out)
            Console.SetError(err)
        End Try
        Return w.ToString()
    End Function

    ''' <summary>
    ''' Reads the module's private field m_engine by reflection, so these tests depend on that field
    ''' name.
    ''' </summary>
    Private Function EngineOf() As Object
        Return m.GetType().GetField("m_engine", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(m)
    End Function

    Private Sub WriteLicence(ByVal name As String, ByVal text As String)
        IO.File.WriteAllText(IO.Path.Combine(folder, name), text)
    End Sub

    <Fact>
    Public Sub IdentityReadsTheStoredAddInId()
        ' With nothing stored, Key reads "32". User is empty because
        ' YSUtil_GetUserNameFromVolumeLicenses returns "".
        Assert.Equal("32", m.Key)
        Assert.Equal("EliminateDuplicates", m.RegistryName)
        Assert.Equal("Eliminate Duplicates", m.FriendlyName)
        Assert.Equal("", m.User)
        Assert.Equal(GetType(EliminateDuplicates.CEliminateDuplicates).Assembly.GetName().Version.ToString, m.Version)
        ' A stored AddInId takes the place of the "32" default.
        SaveSetting(YSUtil_GetAppTitle, "EliminateDuplicates", "AddInId", "45")
        Assert.Equal("45", m.Key)
    End Sub

    <Fact>
    Public Sub StartupKeepsTheFirstEngineAndStoresTheAddInId()
        Dim first As New Engine
        Dim log = Output(Sub() Assert.Equal(0, m.YSStartup(first)))
        Assert.Contains("[EliminateDuplicates] EliminateDuplicates.YSStartup: Location: " & YSUtil_GetAppTitle(), log)
        Assert.Contains("[EliminateDuplicates] EliminateDuplicates.YSStartup: Location (again): " & YSUtil_GetAppTitle(), log)
        ' Startup writes the default AddInId into the settings.
        Assert.Equal("32", GetSetting(YSUtil_GetAppTitle, "EliminateDuplicates", "AddInId"))
        ' A second startup with another engine must not replace the first one.
        Output(Sub() m.YSStartup(New Engine))
        Assert.Same(first, EngineOf())
    End Sub

    <Fact>
    Public Sub ExplorerOpenSeedsDefaultsOnTheFirstRun()
        ' On the first open, defaults are written to several sections, not just the
        ' EliminateDuplicates section.
        Assert.Equal(0, m.YSExplorerOpen(Nothing))
        Assert.Equal("1000", GetSetting(YSUtil_GetAppTitle, "EliminateDuplicates", "MaxDuplicates"))
        Assert.Equal("0", GetSetting(YSUtil_GetAppTitle, "DuplicateEmailEliminator", "FolderCount"))
        Assert.Equal("False", GetSetting(YSUtil_GetAppTitle, "DuplicateContactsEliminator", "IncludeFileAs"))
        Assert.Equal("True", GetSetting(YSUtil_GetAppTitle, "DuplicateEliminatorAcross", "IncludeReceivedTime"))
    End Sub

    <Fact>
    Public Sub ExplorerOpenLeavesEverythingOnceMaxDuplicatesIsStored()
        ' Once MaxDuplicates is stored, the open seeds nothing. The "unset" default shows that
        ' IncludeOwner was never written.
        SaveSetting(YSUtil_GetAppTitle, "EliminateDuplicates", "MaxDuplicates", "50")
        m.YSExplorerOpen(Nothing)
        Assert.Equal("50", GetSetting(YSUtil_GetAppTitle, "EliminateDuplicates", "MaxDuplicates"))
        Assert.Equal("unset", GetSetting(YSUtil_GetAppTitle, "DuplicateEliminatorTasks", "IncludeOwner", "unset"))
    End Sub

    <Fact>
    Public Sub LicenceQueryChecksTheFirstMatchingFileAndTheLicenceRefuses()
        ' With no .lic files in the folder, the answer is "False".
        Assert.Equal("False", m.YSSendMessage("DuplicateEliminatorNotes"))
        ' Both files match, and the names sort ordinally, so a.lic is checked first. Checking
        ' stops there. The answer stays "False" because CActivation reports no trial and no valid
        ' key.
        WriteLicence("a.lic", "Duplicate Notes Eliminator" & vbCrLf)
        WriteLicence("b.lic", "Duplicate Notes Eliminator")
        Dim answer As String = Nothing
        Dim log = Output(Sub() answer = m.YSSendMessage("DuplicateEliminatorNotes"))
        Assert.Equal("False", answer)
        Assert.Contains("[EliminateDuplicates] GetAddInFriendlyName: Found 2 candidates", log)
        Assert.Contains("Checking a.lic", log)
        Assert.DoesNotContain("Checking b.lic", log)
    End Sub

    <Fact>
    Public Sub LicenceTextMustMatchExactlyLessOneCrLf()
        ' Only d.lic matches. a.lic has two CrLf and only one is dropped, b.lic differs in case,
        ' and c.lic has a trailing space. e.lic is never checked because d.lic matched first.
        WriteLicence("a.lic", "Duplicate Notes Eliminator" & vbCrLf & vbCrLf)
        WriteLicence("b.lic", "duplicate notes eliminator")
        WriteLicence("c.lic", "Duplicate Notes Eliminator ")
        WriteLicence("d.lic", "Duplicate Notes Eliminator")
        WriteLicence("e.lic", "Duplicate Notes Eliminator")
        Dim log = Output(Sub() m.YSSendMessage("DuplicateEliminatorNotes"))
        Assert.Contains("Checking d.lic", log)
        Assert.DoesNotContain("Checking e.lic", log)
    End Sub

    <Fact>
    Public Sub UnreadableLicenceShowsAnErrorAndMatchesNothing()
        WriteLicence("a.lic", "Duplicate Notes Eliminator")
        WriteLicence("b.lic", "Duplicate Notes Eliminator")
        Dim log As String
        ' FileShare.None stops the module from reading a.lic. The test expects an error message
        ' naming ReadContacts on standard error, and the search to go on to b.lic.
        Using IO.File.Open(IO.Path.Combine(folder, "a.lic"), IO.FileMode.Open, IO.FileAccess.ReadWrite, IO.FileShare.None)
            log = Output(Sub() m.YSSendMessage("DuplicateEliminatorNotes"))
        End Using
        Assert.Contains("EliminateDuplicates.ReadContacts (", log)
        Assert.Contains("Checking b.lic", log)
    End Sub

    <Fact>
    Public Sub ShutdownCleansUpRedemptionLogsAndReleasesTheEngine()
        Output(Sub() m.YSStartup(New Engine))
        Dim result As Integer = -1
        Dim log = Output(Sub() result = m.YSShutdown())
        Assert.Equal(0, result)
        ' The exact order is the Redemption cleanup first, then the stopping line in the log.
        Assert.Equal("Redemption: MAPI cleanup" & Environment.NewLine & "[EliminateDuplicates] Shutdown: EliminateDuplicates is stopping" & Environment.NewLine, log)
        Assert.Null(EngineOf())
    End Sub

    <Fact>
    Public Sub OtherHostEventsReturnZeroAndDoNothing()
        Dim id As Integer, cancel As Boolean
        Dim log = Output(Sub()
                             ' Each of these handlers returns 0 and writes nothing.
                             Assert.Equal(0, m.YSExplorerClose(Nothing))
                             Assert.Equal(0, m.YSExplorerActivate(Nothing))
                             Assert.Equal(0, m.YSExplorerDeactivate(Nothing))
                             Assert.Equal(0, m.YSInspectorOpen(Nothing))
                             Assert.Equal(0, m.YSInspectorClose(Nothing))
                             Assert.Equal(0, m.YSInspectorActivate(Nothing))
                             Assert.Equal(0, m.YSInspectorDeactivate(Nothing))
                             Assert.Equal(0, m.YSButtonAction(id, cancel))
                             Assert.Equal(0, m.YSMenuAction(id, cancel))
                             Assert.Equal(0, m.YSHotkeyAction(Nothing))
                             Assert.Equal(0, m.YSItemEvent(Nothing, Nothing, cancel, "", ""))
                         End Sub)
        Assert.Equal("", log)
        ' Cancel stays False, and MaxDuplicates stays unset, so none of these handlers seeds any
        ' settings.
        Assert.False(cancel)
        Assert.Equal("unset", GetSetting(YSUtil_GetAppTitle, "EliminateDuplicates", "MaxDuplicates", "unset"))
    End Sub

    <Fact>
    Public Sub FinalizingTheModuleReleasesTheEngine()
        Output(Sub() m.YSStartup(New Engine))
        ' Finalize is protected, so it is called through reflection. The test expects it to
        ' release the engine, just as YSShutdown does.
        m.GetType().GetMethod("Finalize", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(m, Nothing)
        Assert.Null(EngineOf())
    End Sub
End Class
