''' <summary>
''' Debug window that calls GetFormSize on load and SaveFormSize on every size change. Closing is
''' cancelled and the window is only hidden, so the same instance can be shown again.
''' </summary>
Public Class frmDebug
    Public frmM As frmMain

    Private Sub frmDebug_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        GetFormSize(Me)
    End Sub


    Private Sub frmDebug_SizeChanged(sender As Object, e As EventArgs) Handles MyBase.SizeChanged
        SaveFormSize(Me)
    End Sub

    Private Sub frmDebug_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        e.Cancel = True
        Me.Visible = False
    End Sub
End Class
