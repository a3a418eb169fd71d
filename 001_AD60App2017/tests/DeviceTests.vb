Imports System.IO
Imports System.Threading

' The measurement jobs against the analyser stand-in (stubs/AnalyserStandIn) on a socat pty pair,
' with the launcher's DataReceived pump (stubs/SerialLauncher) running in the test process.
Public Class DeviceTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "ad60-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly started As New List(Of Process)
    Private ReadOnly forms As New List(Of Form)

    Public Sub New()
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        SerialEventPump.Start()
        Directory.CreateDirectory(dir)
    End Sub

    ' Starts a socat pty pair and, when options are given, the stand-in on one end. Returns the
    ' other end, the program's port.
    Private Function Device(name As String, ParamArray standIn As String()) As String
        Dim port As String = Path.Combine(dir, name)
        Start("socat", "PTY,link=" & port & ",raw,echo=0 PTY,link=" & port & "-dev,raw,echo=0")
        Assert.True(Pump(Function() File.Exists(port) AndAlso File.Exists(port & "-dev"), 5000), "socat")
        If standIn.Length > 0 Then
            Dim exe As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "AnalyserStandIn.exe")
            Start("mono", exe & " --port " & port & "-dev " & String.Join(" ", standIn))
        End If
        Return port
    End Function

    Private Sub Start(file As String, args As String)
        Dim si As New ProcessStartInfo(file, args) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        Dim p As Process = Process.Start(si)
        p.BeginOutputReadLine()
        started.Add(p)
    End Sub

    ' Runs the UI thread's messages (the handlers Invoke onto it) until cond holds or time is up.
    Private Function Pump(cond As Func(Of Boolean), ms As Integer) As Boolean
        Dim until As Date = Now.AddMilliseconds(ms)
        Do Until cond()
            If Now > until Then Return False
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return True
    End Function

    Private Function NewMain() As frmMain
        Dim m As New frmMain
        forms.Add(m)
        m.Show()
        m.clsDat = New ClassData
        Return m
    End Function

    Private Function Step1(m As frmMain, port As String) As ucStep1
        Dim f As New frmNew With {.frmM = m}
        forms.Add(f)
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
        Assert.True(AD60_OS > 7.19)
    End Sub

    <Fact>
    Public Sub J2_NoAnswer_ShowsR()
        Dim port As String = Device("silent")
        Dim m As frmMain = NewMain()
        Dim s As ucStep1 = Step1(m, port)
        Assert.True(Pump(Function() s.lblOk.Text = "r", 5000))
        Assert.False(s.btnNext.Enabled)
        Assert.False(s.SerialPort1.IsOpen)
    End Sub

    <Fact>
    Public Sub J9_ConstantRun_EndsAtCutOffWithEndVoltageAndResult()
        ' 3 cells from 12.6 V, 3 mAh: at 1 A the voltage reaches the 11 V cut-off in a few seconds.
        Dim port As String = Device("run", "--capacity", "3")
        Dim m As frmMain = NewMain()
        With m.clsDat
            .Dev_ComPort = port : .Dev_SerialNo = "000001" : .Dev_MaxCurrent = 10 : .Dev_MaxWatt = 100
            .Bat_NennC = 3 : .Bat_NennU = 11.1 : .Cell_Seriell = 3 : .Cell_CutOfU = 3 : .Cell_ChargeU = 4.2
            .Discharge_Current = 1 : .Discharge_CutOfU = 11
            .Mess_Sektor1U = 9.9 : .Mess_Sektor2U = 10.8 : .Mess_Sektor3U = 11.7 : .Mess_Sektor4U = 12.6
        End With
        AD60_OS = 7.47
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

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In forms
            f.Dispose()
        Next
        For i As Integer = started.Count - 1 To 0 Step -1
            Dim p As Process = started(i)
            Try
                p.Kill()
                p.WaitForExit(3000)
            Catch
            End Try
        Next
        Directory.Delete(dir, True)
        File.Delete("Temp_run-000001.txt")
    End Sub
End Class
