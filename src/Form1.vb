Imports System.Net
Imports System.Diagnostics
Imports System.Drawing.Text
Imports System.Drawing
Public Class Form1
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            TextBox1.Text = OpenFileDialog1.FileName
            Dim myFile As String = TextBox1.Text

            Dim myFileVersion As FileVersionInfo = FileVersionInfo.GetVersionInfo(myFile)

            lblversion.Text = myFileVersion.ProductVersion
            Try
                Dim MyWebClient As New WebClient()
                Dim pageSource As String = MyWebClient.DownloadString("https://raw.githubusercontent.com/SoapboxRaceWorld/GameLauncher_NFSW/interface_v3/GameLauncher/Properties/AssemblyInfo.cs")
                Dim start As Integer = pageSource.IndexOf("AssemblyFileVersion(")
                Dim ende As Integer = pageSource.IndexOf(")]")
                ' The marker must sit past the first character, and the closing ")]" only needs to
                ' exist somewhere in the page; if either check fails, the label keeps its previous
                ' text.
                If start > 0 And ende > 0 Then
                    ' The offset 20 is the length of the marker text, so the substring starts
                    ' right after its opening parenthesis; splitting on ")" keeps only the
                    ' argument, and removing every occurrence of the symbol setting should leave a
                    ' string that Version.TryParse can read.
                    Dim newVersion As String = pageSource.Substring(start + 20).Split(")"c)(0)
                    lblversion2.Text = newVersion.Replace(My.Settings.symbol, "")
                End If
            Catch ex As Exception
                lblversion2.Text = "No update aviable!"
                MsgBox(ex.Message, MsgBoxStyle.Information)
            End Try
        End If

        ' The path is saved even when the dialog is cancelled, so in that case the existing text
        ' box value is simply written back.
        My.Settings.LauncherPath = TextBox1.Text
        My.Settings.Save()
        Dim V As Version = Nothing, L As Version = Nothing
        Select Case Version.TryParse(lblversion2.Text, V) AndAlso (Not Version.TryParse(lblversion.Text, L) OrElse V > L)
            Case True
                Button2.Visible = True
                ProgressBar1.Visible = True
            Case Else
                Button2.Visible = False
                ProgressBar1.Visible = False
        End Select
    End Sub
    ''' <summary>
    ''' Load restores the saved path, hides the download button, shows any news, runs the version
    ''' check when a path is stored, then checks the font.
    ''' </summary>
    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TextBox1.Text = My.Settings.LauncherPath
        Button2.Visible = False
        NewsCheck()
        If TextBox1.Text = "" Then
        Else
            Autostart()
        End If
        Fontinstaller()
    End Sub
    Public Sub Fontinstaller()
        Dim FontName As String = "Product Sans"
        Dim FontSize As Single = 12.0F
        Dim PSANS As Font = New Font(FontName, FontSize, FontStyle.Regular, GraphicsUnit.Pixel)
        ' When the requested family is not installed, the Font constructor substitutes a fallback
        ' family, so a different Name means the font is missing; an existing zip in the current
        ' directory also skips the download.
        If PSANS.Name = FontName Or IO.File.Exists(My.Computer.FileSystem.CurrentDirectory + "\Font (Looks like Google font).zip") Then
        Else
            MsgBox("You need a Font! Downloading now!")
            Try
                Dim MyWebClient As New WebClient()
                MyWebClient.DownloadFile("https://befonts.com/wp-content/uploads/2018/08/product-sans.zip", My.Computer.FileSystem.CurrentDirectory + "\Font (Looks like Google font).zip")
                System.Diagnostics.Process.Start(My.Computer.FileSystem.CurrentDirectory + "\Font (Looks like Google font).zip")
                ' Restarting runs Load and this check again; because the zip now exists, the
                ' download is not repeated.
                Application.Restart()
            Catch ex As WebException
                MsgBox(ex.Message, MsgBoxStyle.Information)
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Repeats the version comparison from Button1_Click for the stored path, without the dialog or
    ''' saving settings, and returns early when the file is absent.
    ''' </summary>
    Private Function Autostart()

        Dim myFile As String = TextBox1.Text
        If Not IO.File.Exists(myFile) Then Return Nothing
        Dim myFileVersion As FileVersionInfo = FileVersionInfo.GetVersionInfo(myFile)

        lblversion.Text = myFileVersion.ProductVersion
        Try
            Dim MyWebClient As New WebClient()
            Dim pageSource As String = MyWebClient.DownloadString("https://raw.githubusercontent.com/SoapboxRaceWorld/GameLauncher_NFSW/interface_v3/GameLauncher/Properties/AssemblyInfo.cs")
            Dim start As Integer = pageSource.IndexOf("AssemblyFileVersion(")
            Dim ende As Integer = pageSource.IndexOf(")]")
            If start > 0 And ende > 0 Then
                Dim newVersion As String = pageSource.Substring(start + 20).Split(")"c)(0)
                lblversion2.Text = newVersion.Replace(My.Settings.symbol, "")
            End If
        Catch ex As Exception
            lblversion2.Text = "No update aviable!"
            MsgBox(ex.Message, MsgBoxStyle.Information)
        End Try

        Dim V As Version = Nothing, L As Version = Nothing
        Select Case Version.TryParse(lblversion2.Text, V) AndAlso (Not Version.TryParse(lblversion.Text, L) OrElse V > L)
            Case True
                Button2.Visible = True
                ProgressBar1.Visible = True
            Case Else
                Button2.Visible = False
                ProgressBar1.Visible = False
        End Select
        Return Nothing
    End Function
    ''' <summary>
    ''' Because Client is declared WithEvents, assigning a new instance to it moves the progress and
    ''' completion handlers onto that instance.
    ''' </summary>
    Public WithEvents Client As New WebClient()
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Try
            Dim Vo As String = lblversion2.Text
            ' The server's response text is used directly as the download URI, and the file is
            ' saved as Realease-<version>.zip in the current directory.
            Dim pageSource As String = Client.DownloadString("https://updater.example/links")
            Client = New WebClient()
            Client.DownloadFileAsync(New Uri(pageSource), My.Computer.FileSystem.CurrentDirectory + "\Realease-" + Vo + ".zip")
        Catch ex As Exception
            MsgBox("Server is not aviable - Try again later!")
            ' The manual fallback opens the release download for the same version text in the
            ' default handler.
            Dim Vo As String = lblversion2.Text
            Dim r2 = MsgBox(ex.Message + " - Do you like to download manual?", MsgBoxStyle.YesNo)
            If r2 = MsgBoxResult.Yes Then
                System.Diagnostics.Process.Start("https://github.com/SoapboxRaceWorld/GameLauncher_NFSW/releases/download/" + Vo + "/Release.zip")
            Else
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Whether the download succeeds or fails, the button and progress bar are hidden and reset,
    ''' ready for the next update check.
    ''' </summary>
    Private Sub Client_DownloadFileCompleted(sender As Object, e As System.ComponentModel.AsyncCompletedEventArgs) Handles Client.DownloadFileCompleted
        If e.Error Is Nothing Then
            MsgBox("Download complete!", MsgBoxStyle.Information, "Success!")
        Else
            MsgBox(e.Error.Message)
        End If
        Button2.Visible = False
        ProgressBar1.Visible = False
        ProgressBar1.Value = 0
        Button2.Text = "Download"
    End Sub

    Private Sub Client_DownloadProgressChanged(sender As Object, e As DownloadProgressChangedEventArgs) Handles Client.DownloadProgressChanged
        ProgressBar1.Value = e.ProgressPercentage
        ' Bytes are converted to megabytes and rounded half-to-even, so 2,621,440 bytes (2.5 MB)
        ' shows as "2 MB".
        Button2.Text = Math.Round(e.BytesReceived / 1024 / 1024) & " MB"
    End Sub
    ''' <summary>
    ''' The news text appears only when it has at least five characters; a WebException is silently
    ''' ignored, but any other exception propagates to Load.
    ''' </summary>
    Private Function NewsCheck()
        Try
            Dim MyWebClient As New WebClient()
            Dim pageSource As String = MyWebClient.DownloadString("https://updater.example/test")
            If pageSource.Length < 5 Then
            Else
                MsgBox(pageSource, MsgBoxStyle.Information, "Newsbox for SBRW Updater")
            End If
        Catch ex As WebException
        End Try
        Return Nothing
    End Function
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Me.Close()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click

    End Sub

    ''' <summary>
    ''' Countdown runs only while a launcher path is set.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        If TextBox1.Text = "" Then
        Else
            Countdown()
        End If

    End Sub
    ''' <summary>
    ''' The label doubles as the counter, so it must hold a number in Short range. Starting from
    ''' "3", ticks show 2, 1 and 0; the next tick reruns Autostart and resets the label to 30.
    ''' </summary>
    Private Function Countdown()
        Dim countme As Short = CShort(countdownlbl.Text)
        If countme > 0 Then
            countme -= 1
            countdownlbl.Text = countme
        Else
            Autostart()
            countdownlbl.Text = "30"
        End If
        Return Nothing
    End Function
End Class
