Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Reflection.Emit
Imports System.Runtime.CompilerServices
Imports System.Text.RegularExpressions
Imports SBRW_Updater_by_LanteTra
Imports App = SBRW_Updater_by_LanteTra.My
Imports Xunit

' Drives Form1 as a user would, against the stand-ins of stubs/ (run by stubs/run.sh).
Public Class Form1Tests
    Implements IDisposable

    ' Message boxes seen, in order; each is answered with OK or No.
    Private ReadOnly Boxes As New List(Of String)
    ' Called with a message box's text before it is answered.
    Private OnBox As Action(Of String)
    ' The file that the open-file dialog is answered with.
    Private Launcher As String
    ''' <summary>
    ''' Polls every 500 ms on the UI thread, so it still fires while Form1 sits in a modal dialog's
    ''' message loop. It is enabled from construction, so each test's instance starts answering at
    ''' once and collects its own Boxes.
    ''' </summary>
    Private WithEvents Answerer As New Timer With {.Interval = 500, .Enabled = True}

    ''' <summary>
    ''' Runs once per process. WebRequest.RegisterPrefix makes every WebRequest.Create for a URI
    ''' under these two prefixes go through Swap.Create, so Form1's requests can be redirected per
    ''' test.
    ''' </summary>
    Shared Sub New()
        WebRequest.RegisterPrefix("https://updater.example/", New Swap())
        WebRequest.RegisterPrefix("https://raw.githubusercontent.com/", New Swap())
    End Sub

    ''' <summary>
    ''' The open forms are copied to a list first, because clicking a button closes its form and
    ''' would change OpenForms while it is being enumerated.
    ''' </summary>
    Private Sub Answerer_Tick(sender As Object, e As EventArgs) Handles Answerer.Tick
        For Each box As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If box.GetType().Name = "MessageBoxForm" Then
                ' The box is recognised by its runtime type name and its text is read from a
                ' private field by reflection. If those internal names differ on the platform, no
                ' box is recorded or answered.
                Dim text = CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                Boxes.Add(text)
                ' OnBox runs before the click, while the box is still open, so a test can read
                ' Form1's state at the moment the box appeared.
                OnBox?.Invoke(text)
                ' OK is clicked on plain boxes and No on Yes/No boxes. First throws if a box has
                ' neither button.
                box.Controls.OfType(Of Button)().First(Function(b) b.Text = "OK" OrElse b.Text = "No").PerformClick()
            ElseIf box.Text = "Open" Then
                ' The exact-type check skips ComboBox subclasses, so only the editable file-name
                ' field of the dialog receives Launcher.
                box.Controls.OfType(Of ComboBox)().First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = Launcher
                ' Clicking AcceptButton takes the typed name as the chosen file.
                CType(box.AcceptButton, Button).PerformClick()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Swap.Files is Shared, so it is cleared here to keep one test's redirections out of the next.
    ''' Any Form1 still open is closed as well.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Answerer.Dispose()
        Swap.Files.Clear()
        For Each form In Application.OpenForms.OfType(Of Form1)().ToList()
            form.Close()
        Next
    End Sub

    ' Serves chosen URLs from a file instead of the stand-in; a missing file makes the request fail.
    Private Class Swap
        Implements IWebRequestCreate
        ''' <summary>
        ''' Each key must equal the requested AbsoluteUri exactly. The value is a path or URI that
        ''' is requested in its place.
        ''' </summary>
        Public Shared ReadOnly Files As New Dictionary(Of String, String)
        Public Function Create(uri As Uri) As WebRequest Implements IWebRequestCreate.Create
            ' A value such as "/nonexistent" yields a file request that fails when read. A value
            ' under a registered prefix comes back through Create and, having no entry of its own,
            ' reaches the default request.
            If Files.ContainsKey(uri.AbsoluteUri) Then Return WebRequest.Create(New Uri(Files(uri.AbsoluteUri)))
            ' CreateDefault bypasses the prefix table, which stops Create from calling back into
            ' Swap for the same URI.
            Return WebRequest.CreateDefault(uri)
        End Function
    End Class

    ''' <summary>
    ''' CallerFilePath supplies this source file's compile-time path, so the result points into the
    ''' stubs/www folder next to the tests, whatever the working directory is. The file argument is
    ''' a host followed by a path.
    ''' </summary>
    Private Shared Function Stub(file As String, <CallerFilePath> Optional here As String = "") As String
        Return Path.Combine(Path.GetDirectoryName(here), "..", "stubs", "www", file)
    End Function

    Private Shared ReadOnly VersionFile As String = "raw.githubusercontent.com/SoapboxRaceWorld/GameLauncher_NFSW/interface_v3/GameLauncher/Properties/AssemblyInfo.cs"

    ' The newest version that the stand-in publishes.
    Private Shared Function Served() As String
        Return Regex.Match(File.ReadAllText(Stub(VersionFile)), "AssemblyFileVersion\(""(.*)""\)").Groups(1).Value
    End Function

    ' The name that Fontinstaller saves the font zip under, in the current folder.
    Private Const FontZip As String = "Font (Looks like Google font).zip"

    Private Shared Function NewFolder() As String
        ' A GUID name gives a fresh, empty folder on every call. Nothing here deletes it.
        Return Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())).FullName
    End Function

    ' A launcher exe whose ProductVersion is the given one.
    Private Shared Function MakeLauncher(version As String) As String
        Dim folder = NewFolder()
        ' A Save-mode assembly is written into its own new folder, so several launchers can share
        ' the file name GameLauncher.exe.
        Dim builder = AppDomain.CurrentDomain.DefineDynamicAssembly(New AssemblyName("GameLauncher"), AssemblyBuilderAccess.Save, folder)
        builder.DefineDynamicModule("GameLauncher.exe", "GameLauncher.exe")
        ' The second argument is the product version, so the saved exe reports the given version
        ' as its ProductVersion. The module defines no types.
        builder.DefineVersionInfoResource("GameLauncher", version, "", "", "")
        builder.Save("GameLauncher.exe")
        Return Path.Combine(folder, "GameLauncher.exe")
    End Function

    ''' <summary>
    ''' Keeps the message loop running while waiting, so Form1's timers and completed downloads are
    ''' handled. It stops at the deadline or once done returns True, and it never fails by itself;
    ''' the asserts that follow report a timeout.
    ''' </summary>
    Private Shared Sub Pump(seconds As Double, Optional done As Func(Of Boolean) = Nothing)
        Dim ends = Date.Now.AddSeconds(seconds)
        While Date.Now < ends AndAlso (done Is Nothing OrElse Not done())
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
    End Sub

    ' Shows Form1 with the given launcher saved, as a restart of the program would.
    Private Shared Function Open(savedLauncher As String) As Form1
        ' Written to Default before the constructor runs, so Form1 reads it at load.
        App.MySettings.Default.LauncherPath = savedLauncher
        Dim form As New Form1()
        form.Show()
        Return form
    End Function

    <Fact>
    Public Sub StartShowsNewsImagesAndSavedLauncherAndCloseEndsIt()
        Dim saved = MakeLauncher("1.0.0.0")
        File.Delete(FontZip)
        App.MySettings.Default.LauncherPath = saved
        ' The default instance is the form that My's application framework shows when Main runs.
        Dim form = App.MyProject.Forms.Form1
        Dim images = False, path = ""
        AddHandler form.Shown, Sub()
                                   images = form.PictureBox1.Image IsNot Nothing AndAlso form.BackgroundImage IsNot Nothing
                                   path = form.TextBox1.Text
                                   ' State is captured before Button3 is clicked, because closing
                                   ' the form disposes it and makes Main return.
                                   form.Button3.PerformClick()
                               End Sub

        ' Blocks until the main form closes.
        App.MyApplication.Main(New String() {})

        Assert.True(images)
        Assert.Equal(saved, path)
        Assert.True(form.IsDisposed)
        ' The news, and no font download: 'Product Sans' is there.
        Assert.Equal({File.ReadAllText(Stub("updater.example/test"))}, Boxes)
        Assert.False(File.Exists(FontZip))
    End Sub

    <Fact>
    Public Sub SelectLauncherShowsBothVersionsSavesItAndOffersDownload()
        Dim form = Open("")
        Launcher = MakeLauncher("1.0.0.0")

        form.Button1.PerformClick()

        Assert.Equal("1.0.0.0", form.lblversion.Text)
        Assert.Equal(Served(), form.lblversion2.Text)
        ' A new MySettings reads the stored values, so this shows that the path was saved and not
        ' only set in memory.
        Assert.Equal(Launcher, New App.MySettings().LauncherPath)
        Assert.True(form.Button2.Visible AndAlso form.ProgressBar1.Visible)
    End Sub

    <Fact>
    Public Sub SavedLauncherIsCheckedAtStartAndWhenTheCountdownEnds()
        Dim form = Open(MakeLauncher("1.0.0.0"))
        Assert.Equal(Served(), form.lblversion2.Text)
        Assert.True(form.Button2.Visible)

        ' Clearing the version and setting the countdown to 1 means the next tick ends the
        ' countdown. A refilled lblversion2 then proves that a fresh check ran.
        form.lblversion2.Text = "0"
        form.countdownlbl.Text = "1"
        ' The loop ends early once the countdown is reset to 30.
        Pump(5, Function() form.countdownlbl.Text = "30")

        Assert.Equal("30", form.countdownlbl.Text)
        Assert.Equal(Served(), form.lblversion2.Text)
    End Sub

    <Fact>
    Public Sub DownloadSavesTheArchiveWithProgress()
        Dim form = Open(MakeLauncher("1.0.0.0"))
        Dim target = Path.Combine(Environment.CurrentDirectory, "Realease-" & Served() & ".zip")
        Dim archive = File.ReadAllBytes(Stub("files.updater.example/Release.zip"))
        File.Delete(target)
        Dim progress = 0
        ' The value is read when the completion box shows, before it is answered.
        OnBox = Sub(text) progress = form.ProgressBar1.Value

        form.Button2.PerformClick()
        ' Two boxes are awaited: the news shown at start, then the completion message.
        Pump(5, Function() Boxes.Count > 1)

        Assert.Equal("Download complete!", Boxes.Last())
        Assert.Equal(100, progress)
        Assert.Equal(archive, File.ReadAllBytes(target))
        Assert.False(form.Button2.Visible)
    End Sub

    <Fact>
    Public Sub MissingFontIsDownloadedAtStartOnce()
        ' On the built exe in child processes. Debian's Mono can't open the zip (README), so the child
        ' stops at Process.Start, where on Windows it opens the zip and restarts.
        Dim folder = NewFolder()
        Dim zip = Path.Combine(folder, FontZip)
        ' Runs the exe, answering its boxes, until it exits or 20 s pass; True when it still runs.
        Dim Run = Function(proxy As String)
                      ' The working folder is the fresh folder, so the font zip is saved there.
                      ' UseShellExecute must be False for EnvironmentVariables to apply.
                      Dim info As New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SBRWUpdaterbyLanteTra.exe") & """") With {.WorkingDirectory = folder, .UseShellExecute = False}
                      info.EnvironmentVariables("FONTCONFIG_FILE") = "/etc/fonts/fonts.conf"
                      info.EnvironmentVariables("XDG_DATA_HOME") = folder
                      ' Routes the child's HTTP requests through the given proxy. An unreachable
                      ' one makes every fetch fail.
                      info.EnvironmentVariables("http_proxy") = proxy
                      Using child = Process.Start(info)
                          ' Each round waits 500 ms for the child to exit, then sends Return to
                          ' whichever dialog has focus. This gives about 20 s in all.
                          For i = 1 To 20
                              If child.WaitForExit(500) Then Return False
                              Process.Start("xdotool", "key Return").WaitForExit()
                              Threading.Thread.Sleep(500)
                          Next
                          child.Kill()
                          Return True
                      End Using
                  End Function
        ' Without a network the font can't be had, and the program goes on.
        Assert.True(Run("http://127.0.0.1:9"))
        Assert.False(File.Exists(zip))

        ' The result is not asserted; only the saved zip is compared byte for byte.
        Run(Environment.GetEnvironmentVariable("http_proxy"))
        Assert.Equal(File.ReadAllBytes(Stub("befonts.com/wp-content/uploads/2018/08/product-sans.zip")), File.ReadAllBytes(zip))

        ' The zip that was opened once isn't fetched again at the restart.
        File.WriteAllText(zip, "kept")
        Assert.True(Run(Environment.GetEnvironmentVariable("http_proxy")))
        Assert.Equal("kept", File.ReadAllText(zip))
    End Sub

    <Fact>
    Public Sub SameVersionOffersNoDownload()
        Dim form = Open("")
        Launcher = MakeLauncher(Served())
        form.Button1.PerformClick()
        Assert.False(form.Button2.Visible)
    End Sub

    <Fact>
    Public Sub ShortOrMissingNewsShowsNothing()
        Dim news = Path.GetTempFileName()
        ' Two characters of news count as short.
        File.WriteAllText(news, "Hi")
        Swap.Files("https://updater.example/test") = news
        Open("")
        Swap.Files("https://updater.example/test") = "https://updater.example/missing"
        ' Visible shows that the form opened even though the news request failed.
        Assert.True(Open("").Visible)
        Assert.Empty(Boxes)
    End Sub

    <Fact>
    Public Sub MissingVersionFileSaysNoUpdateAndOffersNoDownload()
        ' A failing file request makes every version check in this test fail.
        Swap.Files("https://" & VersionFile) = "/nonexistent"
        Launcher = MakeLauncher("1.0.0.0")
        Dim form = Open(Launcher)
        Assert.False(form.Button2.Visible)
        form.Button1.PerformClick()
        Assert.Equal("No update aviable!", form.lblversion2.Text)
        Assert.False(form.Button2.Visible)
        ' Three boxes in all, across the start and the button click, each answered by the timer.
        Assert.Equal(3, Boxes.Count)
    End Sub

    <Fact>
    Public Sub VersionsOfAnyLengthAreReadWholeAndComparedByParts()
        Dim versions = Path.GetTempFileName()
        File.WriteAllText(versions, "[assembly: AssemblyFileVersion(""2.1.10.11"")]")
        Swap.Files("https://" & VersionFile) = versions
        Dim form = Open(MakeLauncher("2.1.9.0"))
        Assert.Equal("2.1.10.11", form.lblversion2.Text)
        Assert.True(form.Button2.Visible)

        ' Here 100 > 11 in the last part, so the launcher counts as newer and no download is
        ' offered, although "100" sorts before "11" as text.
        Launcher = MakeLauncher("2.1.10.100")
        form.Button1.PerformClick()
        Assert.Equal("2.1.10.11", form.lblversion2.Text)
        Assert.False(form.Button2.Visible)
    End Sub

    <Fact>
    Public Sub FailingServerOffersManualDownloadAndFailingArchiveIsReported()
        Dim form = Open(MakeLauncher("1.0.0.0"))
        Swap.Files("https://updater.example/links") = "/nonexistent"
        form.Button2.PerformClick()
        ' Boxes(0) is the news. The failed links request adds the next two boxes, and the timer
        ' answers the manual-download question with No.
        Assert.Equal("Server is not aviable - Try again later!", Boxes(1))
        Assert.EndsWith(" - Do you like to download manual?", Boxes(2))

        Dim links = Path.GetTempFileName()
        ' The links file now names an archive that doesn't exist, so the download itself fails.
        File.WriteAllText(links, "https://files.updater.example/missing.zip")
        Swap.Files("https://updater.example/links") = links
        form.Button2.PerformClick()
        ' Waits for a fourth box, the one reporting the failed download.
        Pump(5, Function() Boxes.Count > 3)
        Assert.Contains("404", Boxes(3))
    End Sub

    <Fact>
    Public Sub NoCountdownWithoutLauncherAndNoCheckOfAMissingOne()
        Dim form = Open("")
        ' With no launcher, 1.5 s of ticks must leave the countdown at 30.
        Pump(1.5)
        Assert.Equal("30", form.countdownlbl.Text)

        ' The path lies in a fresh, empty folder, so no launcher exists there, and the form must
        ' still open.
        form = Open(Path.Combine(NewFolder(), "GameLauncher.exe"))
        Assert.True(form.Visible)
    End Sub
End Class
