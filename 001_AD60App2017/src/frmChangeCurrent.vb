''' <summary>
''' Sets a discharge current in milliamps on TrackBar1 and previews the remaining time and power
''' while scrolling. On send, it writes the rounded value to frmMain's serial port and stores it in
''' clDat, so frmM and clDat must be assigned before use.
''' </summary>
Public Class frmChangeCurrent
    Public frmM As frmMain
    Public clDat As ClassData

    Private Sub TrackBar1_Scroll(sender As Object, e As EventArgs) Handles TrackBar1.Scroll
        lblSollA.Text = FormatNumber((TrackBar1.Value / 1000), 2) & " A"
        berechne_Entladezeit_Konstant()
    End Sub

    Private Sub frmChangeCurrent_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        GetFormSize(Me)
    End Sub

    Private Sub frmChangeCurrent_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        SaveFormSize(Me)
    End Sub

    Private Sub btnSend_Click(sender As Object, e As EventArgs) Handles btnSend.Click
        Dim s As String
        ' Rounds down to 100 mA steps: 1234 becomes 1200, which is sent padded as 01200 and stored
        ' as 1.2 A.
        TrackBar1.Value = (TrackBar1.Value \ 100) * 100
        s = CStr(TrackBar1.Value)
        s = s.PadLeft(5, "0"c)
        lblSollA.Text = Int(s) / 1000
        frmM.SerialPort1.Write("M" & "@07000001" & s & "~")
        clDat.Discharge_Current = Int(s) / 1000
    End Sub

    Private Sub berechne_Entladezeit_Konstant()
        On Error Resume Next
        Dim s_sec As Integer
        Dim ic As Integer
        Dim p_Watt As Double

        ic = TrackBar1.Value
        ' Remaining capacity divided by the current, times 3600: capacities 2000 and 500 at 1000
        ' give 5400 seconds.
        s_sec = (frmM.clsDat.Bat_NennC - frmM.clsDat.Mess_Capacity) / ic * 60 * 60

        lblRemainTime.Text = s_sec & " sec."
        p_Watt = frmM.clsDat.Mess_Voltage * (ic / 1000)
        lblPower.Text = Int(p_Watt) & " Watt"
    End Sub
End Class
