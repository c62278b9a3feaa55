Public Class Form1Tests

    Private Const PolicyKey As String = "SOFTWARE\Policies\Microsoft\Windows\WindowsUpdate"
    ''' <summary>
    ''' Both policy values equal this in the ready state; a copy without the trailing slash already
    ''' counts as not applied.
    ''' </summary>
    Private Const LegacyUpdate As String = "http://legacyupdate.net/v6/"
    Private Const NotReadyHint As String = "In order to get v5 working, please make sure you use the patcher tool which you can get by clicking on the Download Patcher button"

    ' The stand-in host: a registry and a system folder (the current directory) of the tests' own.
    Shared Sub New()
        ' CreateDirectory returns the folder if it already exists, so files from earlier runs stay
        ' unless a test deletes or rewrites them.
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "WURv5Checker.Tests")).FullName
        ' Set in the shared constructor, so it comes before every Registry call the tests make.
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(folder, "registry"))
        ' Stands for the system folder, where WriteWuweb saves wuweb.dll.
        Directory.SetCurrentDirectory(folder)
    End Sub

    ' Each test starts on a ready Windows XP host.
    Public Sub New()
        ' Reset here because the wrong-Windows test sets 6.0 in the same domain.
        WindowsHost.SetWindowsVersion(New Version(5, 1, 2600))
        SetPolicy(LegacyUpdate, LegacyUpdate)
        ' Restores the file that a test may have deleted or rewritten with another version.
        WindowsHost.WriteWuweb("Windows Update Web Control", "5.4.3790.2180")
    End Sub

    Private Shared Sub SetPolicy(ByVal wuServer As String, ByVal wuStatusServer As String)
        ' False means a missing key is not an error; deleting the key first means a Nothing policy
        ' leaves no key at all.
        Registry.LocalMachine.DeleteSubKeyTree(PolicyKey, False)
        If wuServer Is Nothing Then Return
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(PolicyKey)
            key.SetValue("WUServer", wuServer)
            key.SetValue("WUStatusServer", wuStatusServer)
        End Using
    End Sub

    ' Runs action and closes each message box it shows; returns them as "caption: text".
    Private Shared Function MessagesOf(ByVal action As Action) As List(Of String)
        Dim messages As New List(Of String)
        ' A Windows Forms timer ticks only while messages are pumped. A modal message box runs its
        ' own loop, so the tick closes it and lets action return; if no box appears, the list
        ' stays empty.
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    ' Mono's boxes are found by type name; ToList copies them because Close
                    ' changes OpenForms while the loop runs.
                    For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToList()
                        ' Reads the private field where Mono keeps the text, giving for example
                        ' "WURv5Checker: This tool can be only run on Windows 2000/XP/Server
                        ' 2003".
                        messages.Add(box.Text & ": " & CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                        box.Close()
                    Next
                End Sub
            timer.Start()
            action()
        End Using
        Return messages
    End Function

    ' Shows Form1 as the program does, which runs its checks.
    Private Shared Function Open() As Form1
        Dim form As New Form1()
        ' Show raises Load, which runs the checks; on a 5.x host the checks must show no message,
        ' whether or not it is ready.
        Assert.Empty(MessagesOf(AddressOf form.Show))
        Return form
    End Function

    Private Shared Sub AssertStatus(ByVal form As Form1, ByVal text As String, ByVal color As Color, ByVal cursor As Cursor)
        Dim status As Control = form.Controls("lblStatus")
        Assert.Equal(text, status.Text)
        Assert.Equal(color, status.ForeColor)
        ' The hand cursor marks a not-ready status, which the click test expects to show the
        ' patcher hint.
        Assert.Equal(cursor, status.Cursor)
    End Sub

    ' Raises a control's event as a click on it does.
    Private Shared Sub Raise(ByVal control As Control, ByVal method As String, ByVal e As EventArgs)
        ' The On methods are protected, so they are found through NonPublic and invoked to fire
        ' the handlers a real click fires.
        control.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(control, {e})
    End Sub

    Private Shared Sub ClickStatus(ByVal form As Form1)
        Raise(form.Controls("lblStatus"), "OnClick", EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub StartShowsTitleIconHelpMenuAndControls()
        Using form As New Form1()
            Assert.Equal("Windows Update Restored v5 Checker", form.Text)
            Assert.NotNull(form.Icon)
            Dim help As MenuItem = form.Menu.MenuItems(0)
            Assert.Equal("Help", help.Text)
            Assert.Equal({"Support Center", "About"}, help.MenuItems.Cast(Of MenuItem).Select(Function(item) item.Text))
            ' Texts are listed in Controls order before any check has run; STATUS is the designer
            ' text.
            Assert.Equal({"Download Patcher", "WSUS Registry Applied: ", "Current WUWeb DLL Version: ", "Current WUWeb DLL Description: ",
                          "Launch v5", "Status: STATUS", "Windows Update Restored website"},
                         form.Controls.Cast(Of Control).Select(Function(control) control.Text))
        End Using
    End Sub

    <Fact>
    Public Sub WrongWindowsShowsMessageAndCloses()
        WindowsHost.SetWindowsVersion(New Version(6, 0))
        Using form As New Form1()
            Assert.Equal({"WURv5Checker: This tool can be only run on Windows 2000/XP/Server 2003"}, MessagesOf(AddressOf form.Show))
            Assert.True(form.IsDisposed)
        End Using
    End Sub

    <Fact>
    Public Sub WsusPolicyAppliedOnlyWhenBothValuesMatch()
        Using form As Form1 = Open()
            Assert.Equal("WSUS Registry Applied: True", form.Controls("lblWSUSRegistry").Text)
        End Using
        ' Only the status server loses its trailing slash, and that alone makes the result False.
        SetPolicy(LegacyUpdate, "http://legacyupdate.net/v6")
        Using form As Form1 = Open()
            Assert.Equal("WSUS Registry Applied: False", form.Controls("lblWSUSRegistry").Text)
        End Using
        SetPolicy(Nothing, Nothing)
        Using form As Form1 = Open()
            Assert.Equal("WSUS Registry Applied: False", form.Controls("lblWSUSRegistry").Text)
        End Using
    End Sub

    <Fact>
    Public Sub WuwebReportShowsDescriptionAndVersionOrNotFound()
        Using form As Form1 = Open()
            Assert.Equal("Current WUWeb DLL Description: Windows Update Web Control", form.Controls("lblWUWebDLLDesc").Text)
            Assert.Equal("Current WUWeb DLL Version: 5.4.3790.2180", form.Controls("lblWUWebDLLVer").Text)
        End Using
        ' Without the file, the status keeps its designer text and Launch v5 stays disabled.
        File.Delete("wuweb.dll")
        Using form As Form1 = Open()
            Assert.Equal("Current WUWeb DLL Description: wuweb.dll not found!!", form.Controls("lblWUWebDLLDesc").Text)
            Assert.Equal("Current WUWeb DLL Version: wuweb.dll not found!!", form.Controls("lblWUWebDLLVer").Text)
            Assert.Equal("Status: STATUS", form.Controls("lblStatus").Text)
            Assert.False(form.Controls("btnLaunchv5").Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub ReadyNeedsTheProductVersionAndWUServer()
        Using form As Form1 = Open()
            AssertStatus(form, "Status: Ready!!", Color.Green, Cursors.Default)
            Assert.True(form.Controls("btnLaunchv5").Enabled)
            Assert.False(form.Controls("btnDownloadPatcher").Enabled)
        End Using
        ' Only the product version changes, and that alone is enough for Not Ready.
        WindowsHost.WriteWuweb("Windows Update Web Control", "5.4.3790.1")
        Using form As Form1 = Open()
            AssertStatus(form, "Status: Not Ready!!", Color.Red, Cursors.Hand)
        End Using
        WindowsHost.WriteWuweb("Windows Update Web Control", "5.4.3790.2180")
        ' A wrong WUServer with a correct WUStatusServer also gives Not Ready.
        SetPolicy("http://example.invalid/", LegacyUpdate)
        Using form As Form1 = Open()
            AssertStatus(form, "Status: Not Ready!!", Color.Red, Cursors.Hand)
        End Using
    End Sub

    <Fact>
    Public Sub StatusClickShowsPatcherHintOnlyWhenNotReady()
        Using form As Form1 = Open()
            Assert.Empty(MessagesOf(Sub() ClickStatus(form)))
        End Using
        SetPolicy(Nothing, Nothing)
        Using form As Form1 = Open()
            Assert.Equal({"WURv5Checker: " & NotReadyHint}, MessagesOf(Sub() ClickStatus(form)))
        End Using
    End Sub

    <Fact>
    Public Sub AboutShowsAuthorAndProductVersion()
        ' Read from the built assembly's version resource, so the test follows whatever version
        ' the project sets.
        Dim version As String = FileVersionInfo.GetVersionInfo(GetType(Form1).Assembly.Location).ProductVersion
        Using form As Form1 = Open()
            Assert.Equal({"About: Tool created by Sam Placeholder" & vbCrLf & "Version: " & version},
                         MessagesOf(AddressOf form.Menu.MenuItems(0).MenuItems(1).PerformClick))
        End Using
    End Sub

    <Fact>
    Public Sub WebPagesOpenInTheBrowser()
        Dim log As String = Path.GetFullPath("browser.log")
        File.Delete(log)
        ' The path climbs four folders from the test output to the stubs folder; BROWSER_LOG tells
        ' that stub where to log.
        Environment.SetEnvironmentVariable("BROWSER", Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../stubs/browser")))
        Environment.SetEnvironmentVariable("BROWSER_LOG", log)
        Using form As Form1 = Open()
            CType(form.Controls("btnLaunchv5"), Button).PerformClick()
            Dim website As LinkLabel = form.Controls("lnklblWebsite")
            Raise(website, "OnLinkClicked", New LinkLabelLinkClickedEventArgs(website.Links(0)))
            form.Menu.MenuItems(0).MenuItems(0).PerformClick()
        End Using
        ' Download Patcher is disabled when the host is ready, so it is clicked on a second form
        ' that has no policy.
        SetPolicy(Nothing, Nothing)
        Using form As Form1 = Open()
            CType(form.Controls("btnDownloadPatcher"), Button).PerformClick()
        End Using
        Dim waited As Stopwatch = Stopwatch.StartNew()
        ' Each URL goes to a separate xdg-open process, so the test waits up to 20 seconds for
        ' four lines and then sorts them, since the processes can finish in any order.
        Do Until File.Exists(log) AndAlso File.ReadAllLines(log).Length >= 4 OrElse waited.Elapsed.TotalSeconds > 20
            Threading.Thread.Sleep(100)
        Loop
        Assert.Equal({"http://updaterestore.example", "http://updaterestore.example/en/downloads/wurv5patchertool.htm",
                      "http://updaterestore.example/en/supportindex.htm", "http://v5.updaterestore.example"},
                     File.ReadAllLines(log).OrderBy(Function(url) url))
    End Sub
End Class
