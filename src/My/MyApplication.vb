Namespace My
    Partial Friend Class MyApplication
        ''' <summary>
        ''' Runs in the already-open instance when the program is launched again. The new launch's
        ''' arguments are joined with spaces and stripped of quotes, then played in the existing
        ''' form.
        ''' </summary>
        Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            e.BringToForeground = True
            Dim ARGS As String = ""
            For Each S As String In e.CommandLine
                ARGS &= S & " "
            Next
            ARGS = ARGS.TrimEnd(" "c).Replace("""", "")
            If ARGS <> "" Then My.Forms.Form1.LoadFlash(ARGS)
        End Sub
    End Class
End Namespace
