Imports System.IO
Imports System.Reflection
Imports System.Threading

' The run jobs (step program, ramp, stop, change current, cut-off after minutes) against the
' analyser stand-in on a socat pty pair (DeviceRig), each started by step 4's Start.
Public Class RunTests
    Inherits DeviceRig

    ' A run on the stand-in with options standIn, set up by setUp, started by step 4's Start.
    Private Function Started(name As String, setUp As Action(Of ClassData), ParamArray standIn As String()) As frmMain
        Dim m As frmMain = Prepared(Device(name, standIn))
        If setUp IsNot Nothing Then setUp(m.clsDat)
        Dim f As frmNew = Wizard(m)
        f.Load_Step4()
        f.Show()
        f.ucS4.btnNext.PerformClick()
        Return m
    End Function

    ' Field field of each logged row: 0 the current in mA, 2 the time in seconds.
    Private Function Logged(name As String, Optional field As Integer = 0) As Integer()
        Return File.ReadAllLines("Temp_" & name & "-000001.txt").Select(Function(l) CInt(l.Split(";"c)(field))).ToArray()
    End Function

    <Fact>
    Public Sub J10_StepProgram_PreChargeThenEachStepAtItsEndThenStop()
        Dim seen As New List(Of String)
        AnswerMessage(DialogResult.OK, seen)
        ' two steps of 2 s, at 1 A and 2 A, ending at 2 s and 4 s, as step 3 builds them
        Dim m As frmMain = Started("steps", Sub(d)
                                                d.Mess_Art = CTyp_Messart.Programm_Entladung : d.with_PreCharge = True
                                                d.ArrListStufen = New ArrayList From {New arrProgrammAblauf(2, 11, 1000, 2, 1), New arrProgrammAblauf(2, 11, 2000, 4, 1)}
                                            End Sub, "--precharge", "0.5")
        Assert.True(m.lblViewStepProgress.Visible)
        Assert.True(Pump(Function() m.ActionStatus = 3, 30000), "the run did not end")
        Assert.Single(seen)
        Assert.Equal(4L, m.clsDat.Mess_Time)
        Assert.Equal({1000, 1000, 1000, 2000, 2000}, Logged("steps"))
        Assert.True(m.PanelResult.Visible)
    End Sub

    <Fact>
    Public Sub J11_RampStart_BackFillsRampRowsAndPoints()
        Dim m As frmMain = Started("ramp", Sub(d) d.Rampe_Sekunden = 3, "--capacity", "3")
        Assert.True(Pump(Function() m.ActionStatus = 3, 30000), "the run did not end")
        ' one row and point a ramp second, climbing to the first reading (1 A at 3 s)
        Assert.Equal({333, 667, 1000, 1000}, Logged("ramp").Take(4))
        Assert.Equal({0, 1, 2, 3}, Logged("ramp", 2).Take(4))
        Assert.Equal({"0 sec.", "1 sec.", "2 sec.", "3 sec."}, m.Series2.Points.Take(4).Select(Function(p) p.AxisLabel))
        Assert.Equal({0.3, 0.7, 1.0, 1.0}, m.Series2.Points.Take(4).Select(Function(p) p.YValues(0)))
    End Sub

    <Fact>
    Public Sub J12_Stop_SendsStopThenShowsResults()
        Dim m As frmMain = Started("stop", Nothing, "--capacity", "1000")
        Assert.True(Pump(Function() m.clsDat.Mess_Time >= 1, 10000), "no readings")
        AnswerMessage(DialogResult.Yes)
        Click(m.lblStartStop)
        Assert.True(Pump(Function() m.PanelResult.Visible, 10000), "no result after the stop")
        Assert.Equal(6S, m.ActionStatus)
        Assert.InRange(m.clsDat.Mess_Time, 1L, 5L)
        Assert.InRange(m.clsDat.Mess_EofOffVoltage, 12.0, 12.6)
        Assert.False(m.SerialPort1.IsOpen)
    End Sub

    <Fact>
    Public Sub J13_ChangeCurrent_SendChangesTheReportedCurrent()
        ' from 50 mA, below the slider's 100 mA
        Dim m As frmMain = Started("change", Sub(d) d.Discharge_Current = 0.05, "--capacity", "1000")
        Assert.True(m.lblChangeCurrent.Visible)
        Assert.True(Pump(Function() m.clsDat.Mess_Current = 0.05, 10000), "no readings")
        WhenShown(Function(f) TypeOf f Is frmChangeCurrent,
                  Sub(f)
                      Dim c As frmChangeCurrent = f
                      c.TrackBar1.Value = 2050
                      c.btnSend.PerformClick()
                      c.Close()
                  End Sub)
        Click(m.lblChangeCurrent)
        Assert.True(Pump(Function() m.clsDat.Mess_Current = 2.0, 5000), "the current did not change")
        Assert.Equal(2.0, m.clsDat.Discharge_Current)
    End Sub

    <Fact>
    Public Sub J14_CutOffAfterMinutes_StopsTheRun()
        Dim m As frmMain = Started("eof", Sub(d) d.cutOffAfter_Minuten = 1, "--capacity", "1000")
        Assert.True(Pump(Function() m.TimerEOF.Enabled, 10000), "the cut-off timer did not start")
        Dim endTime As FieldInfo = GetType(frmMain).GetField("endValueTime", BindingFlags.Instance Or BindingFlags.NonPublic)
        Assert.InRange(CDate(endTime.GetValue(m)), Now.AddSeconds(55), Now.AddSeconds(60))
        ' a minute later: the timer's next tick stops the run
        endTime.SetValue(m, Now)
        Assert.True(Pump(Function() m.ActionStatus = 3, 10000), "the run did not stop")
        Assert.False(m.TimerEOF.Enabled)
        Assert.InRange(m.clsDat.Mess_Time, 0L, 5L)
    End Sub
End Class
