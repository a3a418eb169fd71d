' Parses the measurement frames a discharge device sends over the serial port, drives the
' discharge run from them, and shows the values on the main form. Recive_Standard adds newly read
' text to the Echo buffer, takes one frame through Take_Frame and branches on its type code,
' sending the next device command, updating clsDat and writing CSV rows to myAL and writer. While
' blnMess is True, frames of types 1, 8, 250 and 940 start and record the discharge; a "$" in the
' buffer ends it, and afterwards a type 1 frame gives the end voltage and the final results.
' Check_Stufen moves through the step list using TempAr and ArrayStufe, which Cases 250 and 940
' set up first. The SetText_ and Set_ helpers re-invoke themselves on the UI thread when called
' from another thread.
Imports System.IO
Imports System.Text
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form



    ' Access to the Series


    Private Sub Recive_Standard()
        ' Any failing conversion or call jumps to the next statement instead of leaving the
        ' method, so a bad field can leave a frame only partly applied.
        On Error Resume Next

        ' blnMess selects the measuring phase; once "$" arrives it turns False, so later frames go
        ' to the Else branch, where type 1 carries the end voltage.
        If blnMess = True Then

            ' Data can arrive in pieces, so it is added to Echo and a frame is only handled once
            ' Take_Frame returns a non-empty string.
            Echo &= SerialPort1.ReadExisting()
            Dim resIndex As Integer = Echo.IndexOf("$")
            ' Echo is cleared here, so any frame text still in the buffer is dropped before
            ' Take_Frame runs below.
            If resIndex > -1 Then
                Echo = ""
                isRunning = False
                blnMess = False

                clsDat.Discharge_EndTime = Now

                Set_TimerOnOff(False)

                ' The log writer is closed only here; rows are written to it only while blnMess is
                ' True, so no Case 8 row reaches it after this point.
                writer.Close()
                writer.Dispose()
                SerialPort1.Write("M@00100000~")

                SetText_DeviceTemp("")
                SetText_AkkuTemp("")
                SetText_DevicePower("")
                SetText_StatusBottom("")

            End If


            Dim TEMP As String = Take_Frame()
            If TEMP <> "" Then

                Dim Wert As String = ""
                ' The type code is the three characters at offsets 2 to 4, for example "008"
                ' becomes 8; the other fields are five characters wide at fixed offsets.
                Dim tempArt As Short = CShort(Trim(TEMP.Substring(2, 3)))

                Select Case tempArt


                    Case 1
                        ' ------- Start U
                        Wert = Trim(TEMP.Substring(5, 5))
                        ' The field is divided by 1000, for example "12600" gives 12.6.
                        Dim startU As Double = Int(Wert) / 1000


                        SetText_StartU(startU)
                        clsDat.Mess_StartU = startU

                        SetText_DevicePower("")
                        SetText_DeviceTemp("")
                        SetText_AkkuTemp("")

                        ' A zero start voltage stops the run: port closed, timer off, start label
                        ' shown again, message displayed. The undervoltage case below only closes
                        ' the port and shows a message.
                        If startU = 0 Then                              '== geht einfach nicht...ist das Messkabel ab?

                            SerialPort1.Close()
                            Set_TimerOnOff(False)
                            Set_ControlsOnOff(True)
                            MsgBox(getRMValue("String4"), MsgBoxStyle.Information)
                            Exit Sub

                        ElseIf Trim(Wert) < clsDat.Bat_NennU Then           '== Akku Untspannung kontrolliern
                            SerialPort1.Close()
                            MsgBox(getRMValue("String5"), MsgBoxStyle.Information)
                            Exit Sub
                        End If

                        ' With pre-charge the command is sent and the code goes on to show the
                        ' cutoff voltage, leaving the start time and timer to a later frame.
                        ' Without it, discharge starts at once and Exit Sub skips the cutoff
                        ' label.
                        If clsDat.with_PreCharge = True Then
                            SerialPort1.Write("M@9400000100001~") '---- 10 minuten vorladen
                        Else
                            Dim entladestring As String
                            entladestring = Get_KonstantEntladeString()
                            SerialPort1.Write(entladestring)
                            clsDat.Discharge_StartTime = Now
                            Set_TimerOnOff(True)
                            Exit Sub
                        End If


                        SetText_CutofVoltage(clsDat.Discharge_CutOfU)


                    ' Each type 8 frame is one reading: current at offset 5, voltage at 11, device
                    ' seconds at 17, temperature at 35.
                    Case 8 '============ Kontollmessung ==================================
                        ' intCount counts the readings and is the divisor for the average voltage
                        ' below.
                        intCount += 1

                        SetText_Status(getRMValue("String7") & intCount & " ")

                        Wert = Trim(TEMP.Substring(11, 5))
                        Dim tvoltage As Integer = CInt(Wert)
                        Dim voltage As Double = tvoltage / 1000

                        clsDat.Mess_Voltage = voltage
                        ' Both fields take the latest voltage, so after the last reading the
                        ' cutoff voltage holds the final measured value.
                        clsDat.Mess_CutOffVoltage = voltage

                        Wert = Trim(TEMP.Substring(5, 5))
                        Dim istMilliAmpere As Long = CLng(Wert)
                        publ_ist_mA = istMilliAmpere

                        Wert = Trim(TEMP.Substring(23, 5))
                        Dim current As Double = istMilliAmpere / 1000

                        clsDat.Mess_Current = current
                        sumCurrent += current

                        ' For example, start 12.6 V, now 12.4 V and 2 A give (0.2 / 2) * 1000 =
                        ' 100; the sign is dropped in Calculate_Ri.
                        Dim intRi As Double = Calculate_Ri(clsDat.Mess_StartU, voltage, current)


                        Wert = Trim(TEMP.Substring(17, 5)) 'Sekunden
                        publ_ad60_sec = CLng(Wert)
                        Dim shSekunden As Long = 0
                        Dim lngSekunden As Long = CLng(Wert)

                        If IsNumeric(Wert) = True Then
                            shSekunden = publ_ad60_sec
                        Else
                            shSekunden = 0

                        End If

                        ' The ramp rows made by check_Rampe_for_Beginn cover the first
                        ' Rampe_Sekunden seconds, so device time is shifted by that length: 10
                        ' device seconds with a 5-second ramp give 15.
                        shSekunden += clsDat.Rampe_Sekunden ' ---darf nicht auskommentiert werden !!!


                        ' The ramp rows are made once, on the reading with device second 0, and
                        ' intSek, logged as the third CSV column, is set to the ramp length there.
                        If lngSekunden = 0 Then
                            '-------- hier erste Zeile wenn
                            check_Rampe_for_Beginn(voltage, current)
                            intSek = clsDat.Rampe_Sekunden
                        End If

                        ' Ri is kept from the readings up to device second 4, so the stored value
                        ' comes from the last of them.
                        If CLng(Wert) <= 4 Then
                            SetText_Ri(CLng(intRi))
                            clsDat.Mess_Ri = intRi
                            clsDat.Mess_RiDropU = voltage
                        End If

                        clsDat.Mess_Time = shSekunden
                        ' The sum holds only real readings, not ramp rows, but the divisor
                        ' includes the ramp seconds: eleven 2 A readings (seconds 0 to 10) with a
                        ' 5-second ramp give 22 / 15.
                        clsDat.Mess_AVGC = sumCurrent / (shSekunden)

                        CountSektoren(voltage)


                        SetText_IstSpannung(tvoltage)
                        SetText_IstStrom(istMilliAmpere)

                        SetText_IstKapazität(publ_sum_mAh)

                        SetText_DischargeTime(shSekunden)

                        '-----  Temp

                        Dim tt As String = Trim(TEMP.Substring(35, 5))
                        ' Subtracting 273 gives degrees Celsius, for example 298 gives 25.
                        SetText_DeviceTemp(Int(tt) - 273)

                        Dim IstWatt As Double = (voltage * (current))

                        SetText_DevicePower(IstWatt)

                        ' One reading is added per call as watt-seconds, and the division by 3600
                        ' below shows watt-hours; this matches real energy when readings come once
                        ' a second.
                        SumWattSec += IstWatt '--- Watt in sekunden 

                        SetText_IstWattSekunde(SumWattSec / 60 / 60)

                        sumVolt += voltage
                        avgVolt = (sumVolt / intCount)

                        clsDat.Mess_AVGU = avgVolt

                        SetText_AVGSpannung(avgVolt)

                        Set_SeriesPoints(voltage, current, shSekunden, CLng(intRi))


                        ' Row layout: mA; V; intSek; mAh; energy; average V; 0; Ri, the same
                        ' columns check_Rampe_for_Beginn writes, kept in myAL and written to the
                        ' log.
                        Dim sb As New StringBuilder

                        sb.Append(istMilliAmpere)
                        sb.Append(";")
                        sb.Append(FormatNumber(voltage, 2))
                        sb.Append(";")
                        sb.Append(intSek)
                        sb.Append(";")
                        sb.Append(Int(publ_sum_mAh))
                        sb.Append(";")
                        sb.Append(FormatNumber(clsDat.Mess_Energy, 2))
                        sb.Append(";")
                        sb.Append(FormatNumber(avgVolt, 3))
                        sb.Append(";")
                        sb.Append("0")
                        sb.Append(";")
                        sb.Append(intRi)

                        myAL.Add(sb.ToString())
                        writer.WriteLine(sb.ToString())
                        sb.Clear()

                        ' Check_Stufen reads Mess_Time and Mess_Voltage, so it must run after they
                        ' are set above.
                        Check_Stufen()


                    ' Type 250 carries Ri at offset 5 (non-numeric gives 0) and its drop voltage
                    ' at offset 10, then starts the discharge.
                    Case 250

                        Wert = Trim(TEMP.Substring(5, 5))
                        If Not IsNumeric(Wert) Then
                            Wert = CStr(0)
                        End If

                        SetText_Ri(Wert)
                        clsDat.Mess_Ri = Int(Wert)

                        Wert = Trim(TEMP.Substring(10, 5))
                        clsDat.Mess_RiDropU = CDbl(Wert)

                        SetText_Status(getRMValue("String8"))
                        SetText_DevicePower("")
                        SetText_DeviceTemp("")

                        ' Constant discharge sends its single command and returns; otherwise the
                        ' first step from TempAr is sent along with its cutoff command.
                        If clsDat.Mess_Art = CTyp_Messart.Konstant_Entladung Then
                            Dim entladestring As String
                            entladestring = Get_KonstantEntladeString()
                            SerialPort1.Write(entladestring)
                            clsDat.Discharge_StartTime = Now
                            Set_TimerOnOff(True)
                            Exit Sub
                        End If

                        SetColor_Grid(Color.YellowGreen)

                        Dim Stufenstring As String
                        Stufenstring = Get_StufenString(TempAr.clsMilliAmpere, TempAr.clsAbschaltU, True)
                        SerialPort1.Write(Stufenstring)
                        ' ArrayStufe counts the steps already sent, so Check_Stufen loads the next
                        ' one from this index.
                        ArrayStufe += 1
                        ' The cutoff becomes a five-digit field: 3.0 formats as "3.00", times 1000
                        ' gives "3000", padded to "03000".
                        Dim strCutOffU As String = (CDbl(FormatNumber(TempAr.clsAbschaltU, 2)) * 1000)
                        strCutOffU = strCutOffU.PadLeft(5, "0")
                        Stufenstring = "M@07100001" & strCutOffU & "~"
                        SerialPort1.Write(Stufenstring)

                        clsDat.Discharge_StartTime = Now
                        Set_TimerOnOff(True)


                    ' Type 940 starts the discharge like Case 250 but without Ri values, and sets
                    ' the start time and timer for both modes.
                    Case 940


                        If clsDat.Mess_Art <> CTyp_Messart.Konstant_Entladung Then

                            Dim Stufenstring As String
                            Stufenstring = Get_StufenString(TempAr.clsMilliAmpere, TempAr.clsAbschaltU, True)
                            SerialPort1.Write(Stufenstring)
                            ArrayStufe += 1
                            Dim strCutOffU As String = (CDbl(FormatNumber(TempAr.clsAbschaltU, 2)) * 1000)
                            strCutOffU = strCutOffU.PadLeft(5, "0")
                            Stufenstring = "M@07100001" & strCutOffU & "~"
                            SerialPort1.Write(Stufenstring)
                        Else

                            Dim entladestring As String
                            entladestring = Get_KonstantEntladeString()
                            SerialPort1.Write(entladestring)
                        End If

                        clsDat.Discharge_StartTime = Now
                        Set_TimerOnOff(True)

                End Select



            End If

        Else


            Echo &= SerialPort1.ReadExisting()

            Dim TEMP As String = Take_Frame()
            If TEMP <> "" Then

                Dim Wert As String = ""
                Dim tempArt As Short = CShort(Trim(TEMP.Substring(2, 3)))

                Select Case tempArt

                    ' After the run, a type 1 frame gives the end voltage; the port is closed
                    ' before the results are computed and shown.
                    Case 1
                        Wert = Trim(TEMP.Substring(5, 5))
                        Dim tendU As Double = Int(Wert) / 1000
                        clsDat.Mess_EofOffVoltage = tendU

                        SerialPort1.Close()

                        ' The average current is divided by the nominal capacity in Ah. For
                        ' example, 2.0 A with 2000 mAh gives 1.0. Only type 1, the end voltage,
                        ' gives the result; a late frame waits for it.
                        clsDat.Mess_CurrentRatio = FormatNumber(clsDat.Mess_AVGC / (clsDat.Bat_NennC / 1000), 1)
                        ' Get_API receives clsDat after Mess_CurrentRatio is set, so these two
                        ' lines keep their order.
                        clsDat.Mess_API = AP_Index.Get_API(clsDat)

                        Set_ResultOnOff(True)

                        ' An ActionStatus of 6 is kept; any other value becomes 3.
                        If ActionStatus <> 6 Then ActionStatus = 3

                        SetText_Status(getRMValue("String9"))
                        Resize_Chart1_Points_after_discharge(True)

                        Check_Autoarchivierung()

                End Select


            End If

        End If


    End Sub



    ''' <summary>
    ''' Returns the voltage drop per ampere times 1000 as a positive value, and 0 if the calculation
    ''' throws.
    ''' </summary>
    Private Function Calculate_Ri(ByVal StartU As Double, ByVal nowU As Double, ByVal nowCurrent As Double) As Double
        Try
            Dim x As Double = (StartU - nowU) / nowCurrent * 1000

            If x < 0 Then
                x *= -1
            End If

            Return x
        Catch ex As Exception
            Return 0
        End Try

    End Function


    ''' <summary>
    ''' With a ramp length of 0 nothing is written. Otherwise current rises from 0 and voltage falls
    ''' from the start voltage in equal steps: 4 seconds, 2 A, 12.6 V to 12.2 V give rows at
    ''' 0.5/12.5, 1.0/12.4, 1.5/12.3, 2.0/12.2.
    ''' </summary>
    Private Sub check_Rampe_for_Beginn(firstVoltValue As Double, firstCurrentValue As Double)

        If clsDat.Rampe_Sekunden <> 0 Then

            Dim IntervallCurrent As Double = firstCurrentValue / clsDat.Rampe_Sekunden
            Dim IntervallVoltage As Double = (clsDat.Mess_StartU - firstVoltValue) / clsDat.Rampe_Sekunden

            Dim currValue As Double = 0.000
            Dim voltValue As Double = clsDat.Mess_StartU

            ' One row a ramp second, the last one at the first reading's current and voltage.
            For i As Short = 0 To clsDat.Rampe_Sekunden - 1

                currValue += IntervallCurrent
                voltValue -= IntervallVoltage

                ' Current goes into the row in milliamperes, for example 0.5 gives 500.
                Dim temp As Integer = (currValue * 1000)

                Dim sb As New StringBuilder


                ' Ramp rows use the same columns as Case 8 rows, with 0 for capacity and Ri, and
                ' the loop index as the seconds column.
                sb.Append(temp)
                sb.Append(";")
                sb.Append(FormatNumber(voltValue, 2))
                sb.Append(";")
                sb.Append(i)
                sb.Append(";")
                sb.Append(0)
                sb.Append(";")
                sb.Append(FormatNumber(clsDat.Mess_Energy, 2))
                sb.Append(";")
                sb.Append(FormatNumber(avgVolt, 3))
                sb.Append(";")
                sb.Append("0")
                sb.Append(";")
                sb.Append("0")

                myAL.Add(sb.ToString())
                writer.WriteLine(sb.ToString())
                sb.Clear()


                Set_SeriesPoints(voltValue, currValue, i, 0)


            Next


        End If
    End Sub


    ''' <summary>
    ''' Does nothing for constant discharge. A step ends on the reading whose Mess_Time equals
    ''' clsGesamtSekunden; then either the run ends or the next step is loaded.
    ''' </summary>
    Private Sub Check_Stufen()

        If clsDat.Mess_Art <> CTyp_Messart.Konstant_Entladung Then

            ' --- prüfen, ob nächste Entladestufe oder Stopp --- gesamt sekunden

            If clsDat.Mess_Time = TempAr.clsGesamtSekunden Then ' -- Entlademodell Stufe zu Ende
                StepElapsedTime = 0

                ' The Programm_Entladung branch and the Mess_Art = 2 branch below run the same
                ' code.
                If clsDat.Mess_Art = CTyp_Messart.Programm_Entladung Then
                    ' Once ArrayStufe reaches the list count no step remains: the grid is updated,
                    ' the stop command goes to Open_ComPortDischarge and a message is shown.
                    If ArrayStufe >= clsDat.ArrListStufen.Count Then    ' wenn nur eine Stufe
                        SetText_Datagridview(Int(TempAr.clsSekunden - StepElapsedTime))
                        Open_ComPortDischarge("M@10000000~")
                        MsgBox(getRMValue("String10"), MsgBoxStyle.Information)
                        Exit Sub
                    Else
                        SetColor_Grid(Color.Yellow)

                        ' The next step is loaded at index ArrayStufe, its current and cutoff
                        ' commands are sent, and the per-step voltage sums start again from zero.
                        TempAr = CType(clsDat.ArrListStufen.Item(ArrayStufe), arrProgrammAblauf)
                        Dim Stufenstring As String
                        Stufenstring = Get_StufenString(TempAr.clsMilliAmpere, TempAr.clsAbschaltU, False)
                        SerialPort1.Write(Stufenstring)

                        Dim strCutOffU As String = (CDbl(FormatNumber(TempAr.clsAbschaltU, 2)) * 1000)
                        strCutOffU = strCutOffU.PadLeft(5, "0")
                        Stufenstring = "M@07100001" & strCutOffU & "~"
                        SerialPort1.Write(Stufenstring)

                        clsDat.Discharge_CutOfU = FormatNumber(TempAr.clsAbschaltU, 2)
                        SetText_CutofVoltage(clsDat.Discharge_CutOfU)

                        ArrayStufe += 1
                        SetText_ResetDatagridview(0)
                        StepSumVolt = 0
                        StepAvgVolt = 0
                        Exit Sub
                    End If
                ElseIf clsDat.Mess_Art = 2 Then 'Stufenentladung pro Zelle
                    ' Same as the branch above: end the run after the last step, or load and send
                    ' the next one.
                    If ArrayStufe >= clsDat.ArrListStufen.Count Then    ' wenn nur eine Stufe
                        SetText_Datagridview(Int(TempAr.clsSekunden - StepElapsedTime))
                        Open_ComPortDischarge("M@10000000~")
                        MsgBox(getRMValue("String10"), MsgBoxStyle.Information)
                        Exit Sub
                    Else
                        SetColor_Grid(Color.Yellow)

                        TempAr = CType(clsDat.ArrListStufen.Item(ArrayStufe), arrProgrammAblauf)
                        Dim Stufenstring As String
                        Stufenstring = Get_StufenString(TempAr.clsMilliAmpere, TempAr.clsAbschaltU, False)
                        SerialPort1.Write(Stufenstring)

                        Dim strCutOffU As String = (CDbl(FormatNumber(TempAr.clsAbschaltU, 2)) * 1000)
                        strCutOffU = strCutOffU.PadLeft(5, "0")
                        Stufenstring = "M@07100001" & strCutOffU & "~"
                        SerialPort1.Write(Stufenstring)

                        clsDat.Discharge_CutOfU = FormatNumber(TempAr.clsAbschaltU, 2)
                        SetText_CutofVoltage(clsDat.Discharge_CutOfU)

                        ArrayStufe += 1
                        SetText_ResetDatagridview(0)
                        StepSumVolt = 0
                        StepAvgVolt = 0
                        Exit Sub
                    End If
                End If

            End If

            ' StepElapsedTime counts the readings within the current step. The grid shows
            ' clsSekunden minus this count.
            StepElapsedTime += 1
            StepSumVolt += clsDat.Mess_Voltage
            ' The step's average voltage, for example 12.0 and 11.8 over two readings give 11.9;
            ' with clsSekunden 600 the grid shows 598.
            StepAvgVolt = StepSumVolt / StepElapsedTime
            SetText_Datagridview(Int(TempAr.clsSekunden - StepElapsedTime))
        End If
    End Sub

    ''' <summary>
    ''' Sorts one reading into four counters by three thresholds, a value equal to a threshold going
    ''' to the lower one: with 11, 11.5 and 12, a value of 12.2 counts in sector 4, 11.5 in sector 2
    ''' and 10.9 in sector 1.
    ''' </summary>
    Private Sub CountSektoren(ByVal Volt As Double)

        If Volt > clsDat.Mess_Sektor3U Then
            clsDat.Mess_Sektor4Count += 1
        ElseIf Volt <= clsDat.Mess_Sektor3U And Volt > clsDat.Mess_Sektor2U Then
            clsDat.Mess_Sektor3Count += 1
        ElseIf Volt <= clsDat.Mess_Sektor2U And Volt > clsDat.Mess_Sektor1U Then
            clsDat.Mess_Sektor2Count += 1
        Else
            clsDat.Mess_Sektor1Count += 1
        End If

    End Sub

    ''' <summary>
    ''' When called off the UI thread it re-invokes itself on the form; the x label is the seconds
    ''' as "N sec.", volt and current are rounded to one decimal, and the Ri series gets a point
    ''' only when boolRi is True.
    ''' </summary>
    Private Sub Set_SeriesPoints(ByVal volt As Double, ByVal curr As Double, ByVal sek As Long, Ri As Long)
        If Me.Chart1.InvokeRequired Then

            Dim d As New SetChartCallback(AddressOf Set_SeriesPoints)
            Me.Invoke(d, New Object() {volt, curr, sek, Ri})
        Else
            Dim StrSek As String = CStr(sek) & " sec."
            Series1.Points.AddXY(StrSek, Convert.ToDouble(FormatNumber(volt, 1)))
            Series2.Points.AddXY(StrSek, Convert.ToDouble(FormatNumber(curr, 1)))

            If boolRi = True Then SeriesRi.Points.AddXY(StrSek, Ri)

        End If
    End Sub


    ''' <summary>
    ''' The thread check uses lblStartStop, while the value set is TimerEOF.Enabled.
    ''' </summary>
    Private Sub Set_ControlTimerOnOff(ByVal bol As Boolean)
        If Me.lblStartStop.InvokeRequired Then

            Dim d As New SetBooleanCallback(AddressOf Set_ControlTimerOnOff)
            Me.Invoke(d, New Object() {bol})
        Else

            TimerEOF.Enabled = bol
        End If
    End Sub

    Private Sub Set_ControlsOnOff(ByVal bol As Boolean)
        If Me.lblStartStop.InvokeRequired Then

            Dim d As New SetBooleanCallback(AddressOf Set_ControlsOnOff)
            Me.Invoke(d, New Object() {bol})
        Else

            lblStartStop.Visible = bol

        End If
    End Sub


    ''' <summary>
    ''' Re-invokes on frmD rather than on this form; TextBox1 shows the latest text and TextBox2
    ''' keeps every text on its own line.
    ''' </summary>
    Private Sub SetText_Debug_Text(ByVal text As String)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If Me.frmD.InvokeRequired Then

            Dim d As New SetTextCallback(AddressOf SetText_Debug_Text)
            Me.frmD.Invoke(d, New Object() {text})
        Else

            Me.frmD.TextBox1.Text = text
            Me.frmD.TextBox2.Text = Me.frmD.TextBox2.Text & vbCrLf & text
        End If
    End Sub

    ''' <summary>
    ''' The text is in thousandths of a volt; Tag keeps it unchanged while the label shows volts:
    ''' "12345" shows 12.3V.
    ''' </summary>
    Private Sub SetText_IstSpannung(ByVal text As String)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If Me.lblVal_IstVoltage.InvokeRequired Then

            Dim d As New SetTextCallback(AddressOf SetText_IstSpannung)
            Me.Invoke(d, New Object() {text})
        Else
            Dim tt As Double = Int(text) / 1000


            Me.lblVal_IstVoltage.Tag = text ' for saving
            Me.lblVal_IstVoltage.Text = FormatNumber(tt, 1) & "V"
        End If
    End Sub

    ''' <summary>
    ''' The text must parse with CDbl; it is shown to two decimals after the caption from the
    ''' resource value.
    ''' </summary>
    Private Sub SetText_CutofVoltage(ByVal text As String)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If Me.lblBottom_CutOfVoltage.InvokeRequired Then

            Dim d As New SetTextCallback(AddressOf SetText_CutofVoltage)
            Me.Invoke(d, New Object() {text})
        Else

            Me.lblBottom_CutOfVoltage.Tag = text ' for saving
            Me.lblBottom_CutOfVoltage.Text = " " & getRMValue("lblResult_APIcap1") & ": " & FormatNumber(CDbl(text), 2) & "V"

        End If
    End Sub

    ''' <summary>
    ''' Percent of nominal capacity: 1500 mAh of 2000 gives 75, above 70, so the top icon. 0 to 50
    ''' gives the bottom icon and 51 to 70 the middle one.
    ''' </summary>
    Private Sub SetText_IstKapazität(ByVal mAh As String)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If Me.UcDisplayPanel1.InvokeRequired Then

            Dim d As New SetTextCallback(AddressOf SetText_IstKapazität)
            Me.Invoke(d, New Object() {mAh})
        Else
            Try
                UcDisplayPanel1.text_Value = CLng(mAh) & " mAh"
                Dim prozent As Integer = CInt(((CLng(mAh) * 100) / clsDat.Bat_NennC))
                UcDisplayPanel1.text_Info = prozent & " %"
                TestBar_Ah.Value = prozent

                clsDat.Mess_CapacityPrz = prozent
                clsDat.Mess_Capacity = CLng(mAh)

                Select Case prozent
                    Case 0 To 50
                        UcDisplayPanel1.text_Icon = 6 '---- unten
                        UcDisplayPanel1.IconFontColor = Farbschema.IcoColRunter
                    Case 51 To 70
                        UcDisplayPanel1.text_Icon = 4 '-- mitte
                        UcDisplayPanel1.IconFontColor = Farbschema.IcoColMitte
                    Case Else
                        UcDisplayPanel1.text_Icon = 5 '--- oben
                        UcDisplayPanel1.IconFontColor = Farbschema.IcoColHoch
                End Select
            Catch ex As Exception
                UcDisplayPanel1.text_Value = 0 & " mAh"
                UcDisplayPanel1.text_Info = "0.0%"
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Also writes the current to clsDat.Mess_Current: "2500" stores 2.5 and shows "2.5 A".
    ''' </summary>
    Private Sub SetText_IstStrom(ByVal text As String)
        ' InvokeRequired required compares the thread ID of the
        ' calling thread to the thread ID of the creating thread.
        ' If these threads are different, it returns true.
        If Me.lblVal_Current.InvokeRequired Then

            Dim d As New SetTextCallback(AddressOf SetText_IstStrom)
            Me.Invoke(d, New Object() {text})
        Else

            clsDat.Mess_Current = Int(text) / 1000
            Me.lblVal_Current.Text = FormatNumber(clsDat.Mess_Current, 1) & " A"
        End If
    End Sub

End Class
