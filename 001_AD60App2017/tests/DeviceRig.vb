Imports System.IO
Imports System.Reflection
Imports System.Threading

' What the device and run tests share: the analyser stand-in (stubs/AnalyserStandIn) on a socat pty
' pair, the launcher's DataReceived pump (stubs/SerialLauncher) running in the test process, and
' the windows a test opens; each test's processes, windows and files end with it.
Public MustInherit Class DeviceRig
    Implements IDisposable

    Protected ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "ad60-" & Guid.NewGuid().ToString("N"))
    Private ReadOnly names As New List(Of String)
    Private ReadOnly started As New List(Of Process)
    Private ReadOnly forms As New List(Of Form)

    Public Sub New()
        Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        SerialEventPump.Start()
        Directory.CreateDirectory(dir)
    End Sub

    ' Starts a socat pty pair and, when options are given, the stand-in on one end. Returns the
    ' other end, the program's port.
    Protected Function Device(name As String, ParamArray standIn As String()) As String
        Dim port As String = Path.Combine(dir, name)
        names.Add(name)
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
    Protected Function Pump(cond As Func(Of Boolean), ms As Integer) As Boolean
        Dim until As Date = Now.AddMilliseconds(ms)
        Do Until cond()
            If Now > until Then Return False
            Application.DoEvents()
            Thread.Sleep(20)
        Loop
        Return True
    End Function

    Protected Function NewMain() As frmMain
        Dim m As New frmMain
        forms.Add(m)
        m.Show()
        m.clsDat = New ClassData
        Return m
    End Function

    ' The new-measurement wizard of main window m, as its New opens it.
    Protected Function Wizard(m As frmMain) As frmNew
        Dim f As New frmNew With {.frmM = m}
        forms.Add(f)
        Return f
    End Function

    ' A main window set up as the wizard leaves it for a run on port: 3 cells from 12.6 V, 1 A down
    ' to 11 V, firmware 7.47.
    Protected Function Prepared(port As String) As frmMain
        Dim m As frmMain = NewMain()
        With m.clsDat
            .Dev_ComPort = port : .Dev_SerialNo = "000001" : .Dev_MaxCurrent = 10 : .Dev_MaxWatt = 100
            .Bat_NennC = 3 : .Bat_NennU = 11.1 : .Cell_Seriell = 3 : .Cell_CutOfU = 3 : .Cell_ChargeU = 4.2
            .Discharge_Current = 1 : .Discharge_CutOfU = 11 : .Discharge_MaxCurrent = 5
            .Mess_Sektor1U = 9.9 : .Mess_Sektor2U = 10.8 : .Mess_Sektor3U = 11.7 : .Mess_Sektor4U = 12.6
        End With
        AD60_OS = 7.47
        Return m
    End Function

    Private ended As Boolean

    ' Acts, on the form's thread, on the first shown forms that match picks, up to times of them,
    ' within 30 s and while the test runs: a modal dialog or message box holds the code that opened
    ' it until answered.
    Protected Sub WhenShown(match As Func(Of Form, Boolean), act As Action(Of Form), Optional times As Integer = 1)
        Dim t As New Thread(Sub()
                                Dim until As Date = Now.AddSeconds(30)
                                Dim done As New List(Of Form)
                                Do While Not ended AndAlso Now < until AndAlso done.Count < times
                                    Thread.Sleep(100)
                                    Dim f As Form = Nothing
                                    Try
                                        f = Application.OpenForms.Cast(Of Form).FirstOrDefault(Function(x) Not ended AndAlso x.Visible AndAlso match(x) AndAlso Not done.Contains(x))
                                        If f IsNot Nothing Then f.Invoke(act, f) : done.Add(f)
                                    Catch ex As Exception
                                        ' the forms changed while listed: look again; act failed: the test's asserts tell
                                        If f IsNot Nothing Then Return
                                    End Try
                                Loop
                            End Sub) With {.IsBackground = True}
        t.Start()
    End Sub

    Protected Sub AnswerMessage(result As DialogResult, Optional seen As List(Of String) = Nothing, Optional times As Integer = 1)
        WhenShown(Function(f) f.GetType().Name = "MessageBoxForm",
                  Sub(f)
                      If seen IsNot Nothing Then seen.Add(f.Text)
                      f.DialogResult = result
                  End Sub, times)
    End Sub

    Protected Sub Click(c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, {EventArgs.Empty})
    End Sub

    Public Overridable Sub Dispose() Implements IDisposable.Dispose
        ended = True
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
        For Each n As String In names
            For Each f As String In Directory.GetFiles(".", "Temp_" & n & "-*.txt")
                File.Delete(f)
            Next
        Next
    End Sub
End Class
