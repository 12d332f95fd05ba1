''' <summary>
''' A WinForms shell around a WebBrowser control that browses a video site and hands the current
''' video's ID and title to external player programs. Each page load updates the back, forward and
''' Copy buttons; the Copy button then pulls the ID from the URL and starts helper executables found
''' on the temp path's drive. Load can end the process before any navigation, and further menu items
''' show an About box, run an uninstaller or quit.
''' </summary>
Public Class Form1

    Private Sub WebBrowser1_DocumentCompleted(ByVal sender As System.Object, ByVal e As System.Windows.Forms.WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        ' Resume Next covers the two Navigate calls as well as the parsing, so a failure in either
        ' one also disables the Copy button.
        On Error Resume Next
        WebBrowser2.Navigate(New Uri("http://www2.softwarehouse.example/checkversion.asp?id=version1_0"))
        WebBrowser3.Navigate(New Uri("http://www2.softwarehouse.example/"))
        Dim desc1 As String = WebBrowser1.Document.Url.ToString.Replace(" - YouTube", "")
        ' A URL without "?v=" makes index 1 out of range and sets Err; for
        ' ".../watch?v=ab_1&list=x" the steps give "ab_1&list=x" and then "ab_1".
        desc1 = Split(desc1, "?v=")(1)
        desc1 = Split(desc1, "&")(0)
        If Err.Number <> 0 Then
            CopyToolStripButton.Enabled = False
        Else
            CopyToolStripButton.Enabled = True
        End If
        On Error GoTo 0

        ' The back and forward buttons follow the history after each load, so their click
        ' handlers' message boxes only appear if state changes in between.
        If WebBrowser1.CanGoForward = False Then
            ToolStripButton2.Enabled = False
        Else
            ToolStripButton2.Enabled = True
        End If
        If WebBrowser1.CanGoBack = False Then
            ToolStripButton1.Enabled = False
        Else
            ToolStripButton1.Enabled = True
        End If
    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each check calls End, which stops the process at once, so matching dates never reach the
        ' first navigation.
        If Date.Now.Year = 2014 Then
            End
        End If
        If Date.Now.Month = 12 Then
            End
        End If
        If Date.Now.Month = 11 Then
            End
        End If
        If Date.Now.Month = 10 Then
            End
        End If
        WebBrowser1.Navigate(New Uri("http://www.youtube.com"))

    End Sub

    Private Sub WebBrowser1_DocumentTitleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles WebBrowser1.DocumentTitleChanged
        ' An empty title leaves the previous caption in place.
        If WebBrowser1.DocumentTitle = "" Then
        Else
            Me.Text = WebBrowser1.DocumentTitle.Replace(" - YouTube", "") & " - YouTube Desktop"
        End If
    End Sub

    Private Sub CopyToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CopyToolStripButton.Click
        On Error Resume Next
        Dim desc1 As String = WebBrowser1.Document.Url.ToString.Replace(" - YouTube", "")
        desc1 = Split(desc1, "?v=")(1)
        desc1 = Split(desc1, "&")(0)
        ' On a parse error the click does nothing at all.
        If Err.Number <> 0 Then
        Else
            On Error GoTo 0
            ' Only letters, digits, "-" and "_" are allowed before the ID goes into a command
            ' line; an empty ID has no characters to reject and passes.
            For Each ch As Char In desc1
                If Not (Char.IsLetterOrDigit(ch) OrElse ch = "-"c OrElse ch = "_"c) Then
                    Exit Sub
                End If
            Next
            Shell(Split(System.IO.Path.GetTempPath, ":")(0) & ":\YouTube Desktop\play.exe " & "[-ID-]" & desc1, AppWinStyle.NormalNoFocus)
            Shell(Split(System.IO.Path.GetTempPath, ":")(0) & ":\YouTube Desktop\play.exe " & "[-ID-]" & desc1, AppWinStyle.NormalNoFocus)
            Shell(Split(System.IO.Path.GetTempPath, ":")(0) & ":\YouTube Desktop\play.exe " & "[-ID-]" & desc1, AppWinStyle.NormalNoFocus)
            Shell(Split(System.IO.Path.GetTempPath, ":")(0) & ":\YouTube Desktop\play.exe " & "[-ID-]" & desc1, AppWinStyle.NormalNoFocus)
            Shell(Split(System.IO.Path.GetTempPath, ":")(0) & ":\YouTube Desktop\play.exe " & "[-ID-]" & desc1, AppWinStyle.NormalNoFocus)
            Dim title1 As String = WebBrowser1.DocumentTitle.Replace(" - YouTube", "")
            ' "---TITLE---" delimits fields in player.exe's argument, so it is removed until none
            ' remain, since a removal can join fragments into a new one: "---TI---TITLE---TLE---"
            ' becomes "---TITLE---" and then "".
            Do While title1.Contains("---TITLE---")
                title1 = title1.Replace("---TITLE---", "")
            Loop
            ' The argument is ID, delimiter, title with a player suffix, delimiter, then "555".
            Shell(Split(System.IO.Path.GetTempPath, ":")(0) & ":\YouTube Desktop\player.exe " & desc1 & "---TITLE---" & title1 & " - YouTube Desktop Player---TITLE---555", AppWinStyle.NormalFocus)

        End If

    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
        If WebBrowser1.CanGoBack = False Then
            MsgBox("Cannot go back.", MsgBoxStyle.Exclamation, "YouTube Desktop")
        Else
            If WebBrowser1.CanGoBack = True Then
                WebBrowser1.GoBack()
            End If
        End If
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        If WebBrowser1.CanGoForward = False Then
            MsgBox("Cannot go forward.", MsgBoxStyle.Exclamation, "YouTube Desktop")
        Else
            If WebBrowser1.CanGoForward = True Then
                WebBrowser1.GoForward()
            End If
        End If
    End Sub

    ''' <summary>
    ''' End ends the process without raising form closing events.
    ''' </summary>
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        End
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        End
    End Sub

    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        showabout()
    End Sub

    Private Sub showabout()
        Dim txtdata As String
        Dim isregistered As String
        Dim cmpname As String = ""
        Dim cmpuser As String = ""
        On Error Resume Next
        ' The value is read through the VB registry settings helpers; a missing value is stored as
        ' "0" first.
        txtdata = GetSetting("YD", "YD", "YD", "")
        If txtdata = "" Then
            SaveSetting("YD", "YD", "YD", "0")
            txtdata = "0"
        End If
        cmpname = Environ("computername")
        cmpuser = Environment.UserName
        ' Only "-1" counts as unregistered, and then no dialog appears; every other value shows
        ' the box with the Windows user name.
        If txtdata = "-1" Then isregistered = "no"
        If txtdata <> "-1" Then isregistered = "yes"
        If isregistered = "yes" Then
            MsgBox("YouTube Desktop" & vbCrLf & "Version 1.0" & vbCrLf & vbCrLf & "Registered to:" & vbCrLf & cmpuser & vbCrLf & vbCrLf & "For updates, visit" & vbCrLf & "www.softwarehouse.example", MsgBoxStyle.Information, "YouTube Desktop")
        End If
    End Sub


    Private Sub ToolStrip1_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip1.ItemClicked

    End Sub

    Private Sub UninstallToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UninstallToolStripMenuItem.Click
        On Error Resume Next
        ' This path comes from the TEMP environment variable's drive letter rather than
        ' GetTempPath, and any Shell failure shows the message.
        Shell(Split(Environ("temp"), ":")(0) & ":\youtube desktop\unins.exe /u", AppWinStyle.NormalFocus)
        If Err.Number <> 0 Then MsgBox("Cannot start the uninstaller.", MsgBoxStyle.Exclamation, "YouTube Desktop")


    End Sub
End Class
