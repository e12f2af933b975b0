''' <summary>
''' Empty form class; its load handler does nothing.
''' </summary>
Public Class Dialer

    Private Sub Dialer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub
End Class
