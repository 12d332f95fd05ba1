<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Each test creates Form1 and never shows it, so Form1_Load, which holds the date check, does not run.
' yd32.sh runs them with the stand-ins of stubs/: the browser engine, the site as the proxy, and the
' companion programs in the install folder, which log their starts to log.txt there.
Public Class Form1Tests
    Const Watch As String = "http://www.youtube.com/watch?v="
    ''' <summary>
    ''' The test reads this file's text as a whole and searches only what was added after an offset,
    ''' so each request the proxy serves is expected to grow it.
    ''' </summary>
    Shared ReadOnly SiteLog As String = Environment.GetEnvironmentVariable("SITE_LOG")
    Shared ReadOnly Log As String = Split(Path.GetTempPath, ":")(0) & ":/YouTube Desktop/log.txt"
    Shared ReadOnly Here As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>
    ''' Engine finishes each load through BeginInvoke on the control's thread, so a load completes
    ''' only while this loop pumps messages with DoEvents; the final Assert checks once more, so a
    ''' 20-second timeout fails the test.
    ''' </summary>
    Private Shared Sub WaitFor(condition As Func(Of Boolean))
        Dim deadline As Date = Date.Now.AddSeconds(20)
        Do Until condition() OrElse Date.Now > deadline
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Assert.True(condition())
    End Sub

    ' Navigates WebBrowser1 as Form1_Load does, and waits until the page has loaded.
    Private Shared Sub Open(form As yd32.Form1, url As String)
        form.WebBrowser1.Navigate(New Uri(url))
        WaitFor(Function() Not form.WebBrowser1.IsBusy)
    End Sub

    ' Runs the action while a timer closes the message box that it shows; returns the box's text, or Nothing.
    Private Shared Function BoxText(action As Action) As String
        Dim text As String = Nothing
        ' The timer ticks on this thread inside the modal box's own message loop, every 100 ms; if
        ' the action shows no box, text stays Nothing.
        Using timer As New Timer With {.Interval = 100}
            AddHandler timer.Tick,
                Sub()
                    ' The forms are copied with ToList because closing a box changes OpenForms
                    ' during the loop.
                    For Each box As Form In Application.OpenForms.Cast(Of Form).ToList()
                        If box.GetType().Name <> "MessageBoxForm" Then Continue For
                        ' The text is read from the private msgbox_text field of Mono's
                        ' MessageBoxForm, through reflection.
                        text = box.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(box)
                        box.Close()
                    Next
                End Sub
            timer.Start()
            action()
        End Using
        Return text
    End Function

    Private Shared Function LogLines() As String()
        ' Gives an empty array while the log does not exist yet, as it doesn't right after the
        ' tests delete it.
        Return If(File.Exists(Log), File.ReadAllLines(Log), {})
    End Function

    <Fact>
    Public Sub StartEndsByItselfOnlyInTheMonthsOfItsCheck()
        ' The program is expected to quit within 5 seconds in 2014 or from October onward; in
        ' March of another year, ends is False, so WaitForExit(5000) must return False and the
        ' process is killed.
        Dim ends As Boolean = Date.Now.Year = 2014 OrElse Date.Now.Month >= 10
        Using program As Process = Process.Start(New ProcessStartInfo("mono", Path.Combine(Here, "yd32.exe")) With {.UseShellExecute = False, .RedirectStandardError = True})
            Assert.Equal(ends, program.WaitForExit(5000))
            If ends Then
                Assert.Equal(0, program.ExitCode)
                Assert.DoesNotContain("Exception", program.StandardError.ReadToEnd())
            Else
                program.Kill()
            End If
        End Using
    End Sub

    <Fact>
    Public Sub PageLoadEnablesPlayAndHistoryAndChecksVersion()
        Dim form As New yd32.Form1
        ' The log's length is kept here so that the wait below looks only at requests made after
        ' this point.
        Dim asked As Integer = File.ReadAllText(SiteLog).Length
        Open(form, "http://www.youtube.com/")
        ' The home page has no video id, so Play and Back stay off; after the watch page both are
        ' on, and Forward is off with nothing ahead in the history.
        Assert.False(form.CopyToolStripButton.Enabled)
        Assert.False(form.ToolStripButton1.Enabled)
        ' version1_0 is the id that Site treats as its latest version.
        WaitFor(Function() File.ReadAllText(SiteLog).Substring(asked).Contains("/checkversion.asp?id=version1_0"))
        Open(form, Watch & "a1B2c3D4e5F")
        Assert.True(form.CopyToolStripButton.Enabled)
        Assert.True(form.ToolStripButton1.Enabled)
        Assert.False(form.ToolStripButton2.Enabled)
    End Sub

    <Fact>
    Public Sub WindowTitleFollowsThePageTitle()
        Dim form As New yd32.Form1
        Open(form, Watch & "a1B2c3D4e5F")
        ' The second page must replace the first title: Engine raises DocumentTitleChanged only
        ' when the title differs, and the ampersand, encoded by Site and decoded by Engine, has to
        ' arrive as one character.
        Open(form, Watch & "Q9w8E7r6T5y")
        Assert.Equal("Rain & Thunder on a Tin Roof - YouTube Desktop", form.Text)
    End Sub

    <Fact>
    Public Sub BackAndForwardGoThroughTheHistory()
        Dim form As New yd32.Form1
        Open(form, Watch & "a1B2c3D4e5F")
        ' With one page in the history, Engine's Back returns False, and the box must say so.
        Assert.Equal("Cannot go back.", BoxText(AddressOf form.ToolStripButton1.PerformClick))
        Open(form, Watch & "x-Yz_0123ab")
        form.ToolStripButton1.PerformClick()
        WaitFor(Function() Not form.WebBrowser1.IsBusy)
        Assert.Equal(Watch & "a1B2c3D4e5F", form.WebBrowser1.Url.ToString())
        Assert.True(form.ToolStripButton2.Enabled)
        form.ToolStripButton2.PerformClick()
        WaitFor(Function() Not form.WebBrowser1.IsBusy)
        Assert.Equal("How to Fold a Paper Crane - YouTube Desktop", form.Text)
    End Sub

    <Fact>
    Public Sub PlayStartsTheCompanionsForAGoodVideoIdOnly()
        Dim form As New yd32.Form1
        File.Delete(Log)
        ' An id that holds a dot must start nothing; in the second URL, the &t=5 must not become
        ' part of the id.
        Open(form, Watch & "x-Yz_0123a.b")
        form.CopyToolStripButton.PerformClick()
        Open(form, Watch & "x-Yz_0123ab&t=5")
        form.CopyToolStripButton.PerformClick()
        WaitFor(Function() LogLines().Count(Function(line) line = "play.exe [-ID-]x-Yz_0123ab") = 5 AndAlso
                    LogLines().Contains("player.exe x-Yz_0123ab---TITLE---How to Fold a Paper Crane - YouTube Desktop Player---TITLE---555"))
        ' Five play.exe lines plus one player.exe line make six, which shows that the first click
        ' logged nothing.
        Assert.Equal(6, LogLines().Length)
    End Sub

    <Fact>
    Public Sub UninstallStartsTheUninstaller()
        File.Delete(Log)
        Dim form As New yd32.Form1
        form.UninstallToolStripMenuItem.PerformClick()
        WaitFor(Function() LogLines().Contains("unins.exe /u"))
        Dim unins As String = Path.Combine(Path.GetDirectoryName(Log), "unins.exe")
        ' The uninstaller is renamed so that starting it fails; Finally puts it back for later
        ' tests.
        File.Move(unins, unins & ".kept")
        Try
            Assert.Equal("Cannot start the uninstaller.", BoxText(AddressOf form.UninstallToolStripMenuItem.PerformClick))
        Finally
            File.Move(unins & ".kept", unins)
        End Try
    End Sub

    <Fact>
    Public Sub AboutShowsTheRegistrationUnlessUnregistered()
        ' The stored value is kept and restored in Finally, so the test leaves the setting as it
        ' found it.
        Dim kept As String = GetSetting("YD", "YD", "YD", "")
        Try
            Dim form As New yd32.Form1
            ' DeleteSetting raises an error when the setting is missing, hence the check against
            ' kept.
            If kept <> "" Then DeleteSetting("YD", "YD", "YD")
            Assert.Contains("Registered to:" & vbCrLf & Environment.UserName, BoxText(AddressOf form.AboutToolStripMenuItem.PerformClick))
            Assert.Equal("0", GetSetting("YD", "YD", "YD", ""))
            SaveSetting("YD", "YD", "YD", "-1")
            Assert.Null(BoxText(AddressOf form.AboutToolStripMenuItem.PerformClick))
        Finally
            If kept = "" Then DeleteSetting("YD", "YD", "YD") Else SaveSetting("YD", "YD", "YD", kept)
        End Try
    End Sub

    <Theory, InlineData("exit"), InlineData("escape")>
    Public Sub ExitAndEscapeEndTheProgram(way As String)
        ' Runs this test assembly itself, so Child.Main receives the argument; exit code 0 shows
        ' that the click ended the process before Main could return 1.
        Using child As Process = Process.Start(New ProcessStartInfo("mono", Path.Combine(Here, "yd32.Tests.exe") & " " & way) With {.UseShellExecute = False})
            Assert.True(child.WaitForExit(10000))
            Assert.Equal(0, child.ExitCode)
        End Using
    End Sub
End Class

' The child process of ExitAndEscapeEndTheProgram: Form1 is created behind its check, then File > Exit is
' clicked, or the form's cancel button, which Escape presses. Reaching the end means the program went on.
Module Child
    Function Main(args As String()) As Integer
        Dim form As New yd32.Form1
        If args(0) = "exit" Then form.ExitToolStripMenuItem.PerformClick()
        ' OnClick is protected on Control, so it is reached through reflection on the form's
        ' cancel button.
        If args(0) = "escape" Then GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(form.CancelButton, {EventArgs.Empty})
        Return 1
    End Function
End Module
