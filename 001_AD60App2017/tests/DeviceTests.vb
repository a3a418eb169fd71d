Imports System.IO

' The measurement jobs against the analyser stand-in on a socat pty pair (DeviceRig).
Public Class DeviceTests
    Inherits DeviceRig

    Private Function Step1(m As frmMain, port As String) As ucStep1
        Dim f As frmNew = Wizard(m)
        f.Load_Step1()
        f.Show()
        f.ucS1.cboCOM.Items.Add(port)
        f.ucS1.cboCOM.SelectedIndex = f.ucS1.cboCOM.Items.Count - 1
        f.ucS1.btnTest.PerformClick()
        Return f.ucS1
    End Function

    <Fact>
    Public Sub J2_Test_ShowsTheDevicesAnswers()
        Dim port As String = Device("usb", "--name", "Bench", "--sn", "4711", "--maxa", "12", "--maxw", "150")
        Dim m As frmMain = NewMain()
        Dim s As ucStep1 = Step1(m, port)
        Assert.True(Pump(Function() s.btnNext.Enabled, 15000), "the probe chain did not finish")
        Assert.Equal("a", s.lblOk.Text)
        Assert.Equal("Device: Bench", s.lblDeviceName.Text)
        Assert.Equal("SN: 4711", s.lblSN.Text)
        Assert.Equal("OS: V7.47", s.lblOS.Text)
        Assert.Equal("12.60 V", s.lblBattVoltage.Text)
        Assert.Equal(12S, m.clsDat.Dev_MaxCurrent)
        Assert.Equal(150S, m.clsDat.Dev_MaxWatt)
        Assert.Equal(7.47, AD60_OS)
    End Sub

    ' The device end of a port from Device, for a test that answers in the device's place.
    Private Function Answer(port As String) As Action(Of String)
        Dim dev As New FileStream(port & "-dev", FileMode.Open, FileAccess.ReadWrite, FileShare.ReadWrite, 1)
        Return Sub(reply As String)
                   Dim b As Byte() = Text.Encoding.ASCII.GetBytes(reply)
                   dev.Write(b, 0, b.Length)
                   dev.Flush()
               End Sub
    End Function

    <Fact>
    Public Sub J2_NoAnswer_ShowsR_NextTestStartsAfresh()
        Dim port As String = Device("silent")
        Dim send As Action(Of String) = Answer(port)
        Dim m As frmMain = NewMain()
        Dim s As ucStep1 = Step1(m, port)
        ' only the start of a reply comes
        send("M@2")
        Assert.True(Pump(Function() s.lblOk.Text = "r", 5000))
        Assert.False(s.btnNext.Enabled)
        Assert.False(s.SerialPort1.IsOpen)
        s.btnTest.PerformClick()
        send("?")
        Assert.True(Pump(Function() s.lblOk.Text = "a", 5000), "the next test still held the earlier bytes")
    End Sub

    ' J9's readings as a device may deliver them: two frames in one read, a stray byte before one.
    <Fact>
    Public Sub J9_Readings_TwoFramesInOneRead_StrayByteBeforeAFrame()
        Dim port As String = Device("frames")
        Dim send As Action(Of String) = Answer(port)
        Dim m As frmMain = Prepared(port)
        Dim f = Function(v As Integer) CStr(v).PadLeft(7)
        Dim reading = Function(sec As Integer) "M@008" & f(1000) & " " & f(12000) & " " & f(sec) & " " & f(0) & " " & f(25) & " " & f(298) & "~"
        m.Start_Messung()
        send("M@001" & f(12600) & "~")
        Assert.True(Pump(Function() m.clsDat.Mess_StartU = 12.6, 5000), "no start voltage")
        send(reading(0) & reading(1))
        Assert.True(Pump(Function() m.clsDat.Mess_Time = 1, 5000), "the second frame of the read was lost")
        send("x" & reading(2))
        Assert.True(Pump(Function() m.clsDat.Mess_Time = 2, 5000), "the frame after the stray byte was not read")
    End Sub

    <Fact>
    Public Sub J9_ConstantRun_EndsAtCutOffWithEndVoltageAndResult()
        ' 3 cells from 12.6 V, 3 mAh: at 1 A the voltage reaches the 11 V cut-off in a few seconds.
        Dim port As String = Device("run", "--capacity", "3")
        Dim m As frmMain = Prepared(port)
        m.Start_Messung()
        Assert.True(Pump(Function() m.ActionStatus = 3, 30000), "the run did not end")
        Dim d As ClassData = m.clsDat
        Assert.Equal(12.6, d.Mess_StartU)
        Assert.Equal(1.0, d.Mess_Current)
        Assert.InRange(d.Mess_Time, 1L, 10L)
        Assert.InRange(d.Mess_CutOffVoltage, 11.0, 12.6)
        ' the end voltage: the battery's voltage asked after the "$", in volts
        Assert.InRange(d.Mess_EofOffVoltage, 10.0, 12.6)
        Assert.True(File.ReadAllLines("Temp_run-000001.txt").Length >= d.Mess_Time)
        Assert.True(d.Mess_Sektor3Count + d.Mess_Sektor4Count > 0)
        Assert.True(m.PanelResult.Visible)
        Assert.False(m.SerialPort1.IsOpen)
    End Sub

End Class
