''' <summary>
''' Turns frmMain's chart series on and off from check boxes, so frM must be assigned before any box
''' changes, since each wired handler reaches through it.
''' </summary>
Public Class frmChartSeries

    Public frM As frmMain

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        ' CheckState converts to Boolean, so Checked and Indeterminate enable the series and
        ' Unchecked disables it.
        frM.Series1.Enabled = CheckBox1.CheckState
    End Sub


    Private Sub CheckBox2_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox2.CheckedChanged

    End Sub

    Private Sub CheckBox3_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox3.CheckedChanged

    End Sub

    Private Sub CheckBox4_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox4.CheckedChanged

    End Sub

    Private Sub CheckBox5_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox5.CheckedChanged

    End Sub

    Private Sub CheckBox6_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox6.CheckedChanged
        ' CheckBox6, not CheckBox2, is the box that drives Series2.
        frM.Series2.Enabled = CheckBox6.CheckState

    End Sub

    Private Sub CheckBox7_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox7.CheckedChanged

    End Sub
End Class
