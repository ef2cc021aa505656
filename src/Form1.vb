Imports System.IO
''' <summary>
''' Hosts a Flash ActiveX control that plays a file named on the command line at startup or dropped
''' onto the form, and switches between a normal window and a borderless full-screen mode. LoadFlash
''' picks how to play a path by its extension: .SWF and unknown types load directly, while .FLV and
''' .MP4 go to player.swf in the startup folder through FlashVars. Entering full screen, by pressing
''' z or maximizing, saves the window's location and size in LastLocation and LastSize. Leaving full
''' screen, by pressing z or Escape, restores them and clears Fullscreen.
''' </summary>
Public Class Form1

    Private Sub Form1_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragEnter, AxShockwaveFlash1.DragEnter
        e.Effect = DragDropEffects.Copy
    End Sub
    Private Sub Form1_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles Me.DragDrop, AxShockwaveFlash1.DragDrop
        ' Only the first dropped file is played, and any quote characters are removed from its
        ' path.
        Dim Files As String() = TryCast(e.Data.GetData(DataFormats.FileDrop, True), String())
        If Files IsNot Nothing AndAlso Files.Length > 0 Then
            LoadFlash(Files(0).Replace("""", ""))
        End If
    End Sub
    ''' <summary>
    ''' Overwritten with the current size each time full screen is entered, and read back when
    ''' leaving it.
    ''' </summary>
    Private LastSize As Size = Me.Size
    Private LastLocation As Point = Me.Location
    Private Fullscreen As Boolean = False
    Private Sub Form1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape only leaves full screen; it never enters it.
        If e.KeyCode = Keys.Escape And Fullscreen Then
            Me.WindowState = FormWindowState.Normal
            Me.Location = LastLocation
            Me.Size = LastSize
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
            Me.TopMost = False
            Fullscreen = False
        End If
    End Sub
    Private Sub Form1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
        ' Matches only lowercase z. The branch is chosen by the old value of Fullscreen, which is
        ' flipped afterwards.
        If e.KeyChar = "z"c Then
            Select Case Fullscreen
                Case False
                    Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
                    LastLocation = Me.Location
                    ' Full screen covers the primary screen from (0,0); on a 1920x1080 display the
                    ' form becomes 1920x1080.
                    Me.Location = Point.Empty
                    LastSize = Me.Size
                    Me.Size = Screen.PrimaryScreen.Bounds.Size
                    Me.TopMost = True
                Case True
                    Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
                    Me.Location = LastLocation
                    Me.Size = LastSize
                    Me.TopMost = False
            End Select
            Fullscreen = Not Fullscreen
        End If
    End Sub
    Private Sub Form1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        AxShockwaveFlash1.DisableLocalSecurity()
        ' Command() returns the raw argument text with quotes removed, so a quoted path containing
        ' spaces arrives whole. With no arguments, an empty string reaches LoadFlash and falls to
        ' its Case Else branch.
        LoadFlash(Command().Replace("""", ""))
    End Sub
    Private Sub Form1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Maximizing is turned into the same borderless full screen as z. The Resize events raised
        ' by the assignments below do not repeat this block, because WindowState is already
        ' Normal.
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
            LastLocation = Me.Location
            Me.Location = Point.Empty
            LastSize = Me.Size
            Me.Size = Screen.PrimaryScreen.Bounds.Size
            Me.TopMost = True
            Fullscreen = True
        End If

    End Sub

    Public Sub LoadFlash(ByVal URL As String)
        ' ToUpper makes the match case-insensitive, so "clip.Mp4" yields ".MP4".
        Select Case Path.GetExtension(URL).ToUpper
            Case ".SWF"
                AxShockwaveFlash1.LoadMovie(0, URL)
            Case ".FLV"
                ' Escaping keeps the path from breaking the query string, so C:\a b.flv becomes
                ' C%3A%5Ca%20b.flv.
                AxShockwaveFlash1.FlashVars = "file=" & Uri.EscapeDataString(URL) & "&stretching=uniform&controlbar=over&skin=skin.swf&quality=true&autostart=true&type=video"
                AxShockwaveFlash1.LoadMovie(0, Application.StartupPath & "\player.swf")
            Case ".MP4"
                AxShockwaveFlash1.FlashVars = "file=" & Uri.EscapeDataString(URL) & "&stretching=uniform&controlbar=over&skin=skin.swf&quality=true&autostart=true&type=video"
                AxShockwaveFlash1.LoadMovie(0, Application.StartupPath & "\player.swf")
            Case Else
                AxShockwaveFlash1.LoadMovie(0, URL)
        End Select
    End Sub
End Class
