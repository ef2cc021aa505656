Imports SWF_GAMER

Public Class Form1Tests
    ' Raises an event on a control as Windows Forms would, through its protected On... method.
    Private Shared Sub Raise(target As Control, onMethod As String, e As EventArgs)
        ' GetMethod returns Nothing when no protected instance method has that name, so a misspelt
        ' name fails here with a NullReferenceException rather than raising nothing.
        GetType(Control).GetMethod(onMethod, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(target, {e})
    End Sub

    ''' <summary>
    ''' Polls up to 100 times, 100 ms apart, so about ten seconds; on timeout it returns quietly and
    ''' the caller's next use of the awaited state fails instead.
    ''' </summary>
    Private Shared Sub WaitFor(condition As Func(Of Boolean))
        For tries = 1 To 100
            If condition() Then Return
            Threading.Thread.Sleep(100)
        Next
    End Sub

    <Fact>
    Public Sub LoadFlashOpensByType()
        Using form As New Form1
            form.LoadFlash("/m/a.swf")
            ' The player's Text is the URL it was given, a line feed, then the FlashVars, so a
            ' movie path loaded directly is followed straight by the line feed.
            Assert.StartsWith("/m/a.swf" & vbLf, form.AxShockwaveFlash1.Text)
            For Each video In {"c.flv", "c.mp4"}
                form.LoadFlash("/m/" & video)
                Assert.StartsWith(Application.StartupPath, form.AxShockwaveFlash1.Text)
                ' Video files are played through player.swf from the startup folder, with the path
                ' URL-encoded into file=: "/m/c.flv" becomes "file=%2Fm%2Fc.flv", and the trailing
                ' & shows more variables follow.
                Assert.Contains("player.swf" & vbLf & "file=%2Fm%2F" & video & "&", form.AxShockwaveFlash1.Text)
            Next
            ' Any other extension is loaded directly, like a movie.
            form.LoadFlash("/m/d.txt")
            Assert.StartsWith("/m/d.txt" & vbLf, form.AxShockwaveFlash1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub DroppingFilesOnThePlayerLoadsTheFirst()
        Using form As New Form1
            Dim data As New DataObject(DataFormats.FileDrop, New String() {"/m/a.swf", "/m/b.swf"})
            Dim enter As New DragEventArgs(data, 0, 0, 0, DragDropEffects.All, DragDropEffects.None)
            Raise(form.AxShockwaveFlash1, "OnDragEnter", enter)
            Assert.Equal(DragDropEffects.Copy, enter.Effect)
            ' The drop carries two names; only the first is expected to load.
            Raise(form.AxShockwaveFlash1, "OnDragDrop", New DragEventArgs(data, 0, 0, 0, DragDropEffects.All, DragDropEffects.Copy))
            Assert.StartsWith("/m/a.swf" & vbLf, form.AxShockwaveFlash1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ZTogglesFullScreenAndEscapeLeavesIt()
        Using form As New Form1
            form.Show()
            ' Set after Show, so this position and the size read next are the windowed bounds the
            ' toggles must restore.
            form.Location = New Point(22, 22)
            Dim windowed = form.Size
            Raise(form, "OnKeyPress", New KeyPressEventArgs("z"c))
            Assert.Equal(Screen.PrimaryScreen.Bounds, form.Bounds)
            Assert.Equal(FormBorderStyle.None, form.FormBorderStyle)
            Assert.True(form.TopMost)
            Raise(form, "OnKeyPress", New KeyPressEventArgs("z"c))
            Assert.Equal(New Rectangle(New Point(22, 22), windowed), form.Bounds)
            ' Full screen again, so Escape is checked on a window that is actually full screen.
            Raise(form, "OnKeyPress", New KeyPressEventArgs("z"c))
            Raise(form, "OnKeyDown", New KeyEventArgs(Keys.Escape))
            Assert.Equal(New Rectangle(New Point(22, 22), windowed), form.Bounds)
            Assert.False(form.TopMost)
        End Using
    End Sub

    <Fact>
    Public Sub MaximizingTurnsIntoFullScreen()
        Using form As New Form1
            form.Location = New Point(22, 22)
            form.WindowState = FormWindowState.Maximized
            Raise(form, "OnResize", EventArgs.Empty)
            ' Maximizing is undone: the state returns to Normal while the bounds cover the primary
            ' screen.
            Assert.Equal(FormWindowState.Normal, form.WindowState)
            Assert.Equal(Screen.PrimaryScreen.Bounds, form.Bounds)
            Assert.True(form.TopMost)
            Raise(form, "OnKeyDown", New KeyEventArgs(Keys.Escape))
            Assert.Equal(New Point(22, 22), form.Location)
        End Using
    End Sub

    ' The program's first instance, run in a domain of its own as in a process of its own: Windows Forms under Mono
    ' hands a second start's command line to the thread that made the domain's first control.
    Private Shared Sub RunFirstInstance()
        Dim app As New SWF_GAMER.My.MyApplication
        ' Run blocks until its form closes, so it gets its own thread.
        Dim running As New Threading.Thread(Sub() app.Run(New String() {}))
        running.Start()
        Dim form As Form1 = Nothing
        WaitFor(Function()
                    form = Application.OpenForms.OfType(Of Form1).FirstOrDefault()
                    ' Non-empty text means the startup load has already happened.
                    Return form IsNot Nothing AndAlso form.AxShockwaveFlash1.Text <> ""
                End Function)
        ' Results go through domain data because this code runs in the other domain and the test
        ' reads them from outside.
        AppDomain.CurrentDomain.SetData("started", form.AxShockwaveFlash1.Text)
        Dim loads As New List(Of String)
        ' Records every later load, so the test can tell that only one of the two launches changed
        ' the movie.
        AddHandler form.AxShockwaveFlash1.TextChanged, Sub() loads.Add(form.AxShockwaveFlash1.Text)
        Dim ended = True
        For Each args In {"", "/m/next.swf"} ' a second start with no file keeps the movie
            ' WaitForExit comes before AndAlso, so each launch is waited on even after an earlier
            ' one timed out; ended stays True only if both exited within 20 seconds.
            ended = Process.Start("mono", """" & GetType(Form1).Assembly.Location & """ " & args).WaitForExit(20000) AndAlso ended
        Next
        AppDomain.CurrentDomain.SetData("second ended", ended)
        WaitFor(Function() form.AxShockwaveFlash1.Text.StartsWith("/m/next.swf"))
        AppDomain.CurrentDomain.SetData("handed on", String.Join("|", loads))
        ' The form belongs to the thread running the application, so Close is marshalled there.
        form.Invoke(New Action(AddressOf form.Close))
        running.Join(10000)
    End Sub

    <Fact>
    Public Sub StartLoadsTheCommandLineAndASecondStartHandsItsFileOn()
        ' Reusing this domain's setup lets the new domain load the same assemblies.
        Dim first = AppDomain.CreateDomain("first instance", Nothing, AppDomain.CurrentDomain.SetupInformation)
        first.DoCallBack(AddressOf RunFirstInstance)
        Assert.StartsWith(Command().Replace("""", "") & vbLf, first.GetData("started"))
        Assert.True(first.GetData("second ended"))
        ' A single entry with nothing after the line feed: the empty start changed nothing, and
        ' the other start's file arrived with empty FlashVars.
        Assert.Equal("/m/next.swf" & vbLf, first.GetData("handed on"))
        AppDomain.Unload(first)
    End Sub
End Class
