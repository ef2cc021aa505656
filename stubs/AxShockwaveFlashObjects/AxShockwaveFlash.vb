' Stand-in for the Flash Player ActiveX control's interop class, a renderer that can't be had here.
' It plays nothing: it shows the movie URL it was last given and the FlashVars, so a person can see what was loaded.
Public Class AxShockwaveFlash
    Inherits System.Windows.Forms.Label
    Implements System.ComponentModel.ISupportInitialize

    Public Property OcxState As System.Windows.Forms.AxHost.State
    Public Property FlashVars As String = ""

    Public Sub New()
        UseMnemonic = False
    End Sub

    Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
    End Sub

    Public Sub DisableLocalSecurity()
    End Sub

    Public Sub LoadMovie(ByVal layer As Integer, ByVal url As String)
        Text = url & vbLf & FlashVars
    End Sub
End Class
