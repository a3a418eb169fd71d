' Runs a discharge measurement on a device attached to a serial port. A new measurement first
' opens the setup form frmNew. Start_Messung then resets the running totals, opens the port with
' the "M@00100000~" request and opens a temporary log file. Replies land in Echo, and the
' DataReceived handler cuts them into "M...~" frames; for firmware above 7.19 it passes them to
' Recive_720, which acts on the three-digit code after "M@". Codes 001, 250 and 940 send the start
' command for a constant or step discharge, code 008 carries each reading to show, chart and log,
' and a "$" ends the run so that the next code 001 reply gives the end voltage and the result.
' ActionStatus is set to 1 when setup opens, 2 when the run starts and 3 once the result is shown,
' unless it is 6.
Imports System.Math

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    '-----------------------------Werte vom Messgerät
    '-----------------------------

    Private Sub lblNew_Click(sender As Object, e As EventArgs) Handles lblNew.Click
        'Neue Messung wird intialisiert

        If ActionStatus = 1 Or ActionStatus = 2 Then Exit Sub

        ' Status 3 is set once a result has been computed; GetSetting returns 0 when no archiving
        ' choice is stored, and 0 means the user is asked before that result is replaced.
        If ActionStatus = 3 Then
            Dim autoArchivierung As Short = GetSetting(Application.ProductName, "SETUP", "cboArchiving", 0)

            If autoArchivierung = 0 Then
                ' Only Yes saves, through the save handler; No and Cancel both go to the Else
                ' branch, which sets ActionStatus 7 and starts a new measurement without saving.
                If MessageBox.Show(getRMValue("String2"), CStr(getRMValue("String1")) & " (" & ActionStatus & ")", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    ' The save handler is called directly with no sender or arguments, and this
                    ' path starts no new measurement.
                    lblSave_Click(Nothing, Nothing)
                Else
                    ActionStatus = 7
                    Init_New_Messung()
                End If
            Else
                ' Any non-zero archiving setting starts the new measurement at once, without a
                ' prompt.
                Init_New_Messung()
            End If

        Else
            Init_New_Messung()

        End If

    End Sub


    ''' <summary>
    ''' Replaces clsDat with a fresh data object that carries a new GUID and the current language,
    ''' then opens frmNew at its first step; while ActionStatus is 1, and later 2, lblNew_Click
    ''' ignores clicks.
    ''' </summary>
    Private Sub Init_New_Messung()
        Dim f As New frmNew
        clsDat = New ClassData
        clsDat.ID_GUID = Guid.NewGuid.ToString
        clsDat.ID_Lang = culture.Name
        lblBottom_Lang.Text = culture.Name
        ResetLabels()
        lblCompare.Visible = False

        ' This thread's culture decides how FormatNumber and the string-to-number conversions
        ' format and parse decimals on it, so it is set to the measurement's language.
        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(culture.Name)

        ' frmNew gets a reference to this form before Load_Step1 runs.
        f.frmM = Me
        f.Load_Step1()
        f.Show()
        ActionStatus = 1
    End Sub

    ''' <summary>
    ''' Creates a new step-progress window on each call and keeps it in fStepProg; fewer than 7
    ''' steps get the short 185-pixel height, 7 or more the taller 250.
    ''' </summary>
    Public Sub Show_StepProgressWindow(Steps As Short)
        fStepProg = New frmStepProgress()
        fStepProg.frmM = Me
        fStepProg.Load_Datagrid()
        fStepProg.Show()
        If Steps < 7 Then fStepProg.Height = 185 Else fStepProg.Height = 250

        lblViewStepProgress.Visible = True
    End Sub

    ''' <summary>
    ''' Resets the totals, counters and displays below, then opens the port and the log file; the
    ''' device's code 001 reply to the request sent on opening continues the start in Recive_720.
    ''' </summary>
    Public Sub Start_Messung(Optional isStepDischarge As Boolean = False)
        'Entlade im Konstantmodus oder in Stufenprogramm
        picLogo.Visible = False
        ResetLabels()

        Chart1.Series.Clear()
        Call SetColorSchema()
        SetText_Status(getRMValue("String3"))
        Call Set_ResultOnOff(False)

        Dim isConnection As Boolean = False

        ' myAL collects one CSV line per code 008 reading, so it is emptied before the run.
        myAL.Clear()
        publ_ist_mA = 0
        publ_sum_mAh = 0
        publ_ad60_sec = 0

        ' intCount counts code 008 readings and is the divisor for the average voltage and
        ' current, so it must start at 0; the first reading makes it 1.
        intCount = 0                                    'Keine Wertaufnahme wenn > 0
        intSek = 0

        SumWattSec = 0
        sumVolt = 0
        avgVolt = 0


        StepAvgVolt = 0
        StepSumVolt = 0

        ' ActionStatus 2 stops lblNew_Click from starting another measurement while this one runs.
        isRunning = True
        ActionStatus = 2
        ' An empty firstValueTime is not a date, and that is how the first code 008 reading knows
        ' to set the start and cut-off times.
        firstValueTime = ""


        isFormUsed = True
        lblStartStop.Visible = True
        lblChangeChart.Visible = False
        lblChangeCurrent.Visible = False


        '------------Prüfen ob eigens max. Strom größer ist, als der des Entladeprofiles

        Dim strMax As String = clsDat.Bat_NennC '2A = max Strom
        Dim intDevMax As Integer = clsDat.Dev_MaxCurrent * 1000 ' z.B. Gerätestrom 1000mA = 1A
        If clsDat.Bat_NennC > intDevMax Then strMax = intDevMax
        strMax = strMax.PadLeft(5, "0")
        '--------------

        Open_ComPortDischarge("M@00100000~")

        ' For step programs TempAr comes from the step list at the current ArrayStufe index; the
        ' start branches in Recive_720 read its current and cut-off voltage and then advance
        ' ArrayStufe.
        If clsDat.Mess_Art <> CTyp_Messart.Konstant_Entladung Then
            TempAr = New arrProgrammAblauf
            ' Mess_Art 1 and 2 (per cell) are step programs, and TempAr holds the step at
            ' ArrayStufe.
            TempAr = clsDat.ArrListStufen(ArrayStufe)
        End If

        ' One temp file per port and serial number, in the current directory. An older file of
        ' that name is deleted first, after closing the writer of a run that never reached its end.
        Dim file As String = "Temp_" + IO.Path.GetFileName(clsDat.Dev_ComPort) + "-" + clsDat.Dev_SerialNo + ".txt"
        If writer IsNot Nothing Then writer.Dispose()

        If IO.File.Exists(file) Then Kill(file)

        ' The writer stays open for the whole run; Recive_720 writes one line per reading and
        ' closes it when the device reports "$".
        writer = New IO.StreamWriter(file)

    End Sub


    ''' <summary>
    ''' Counts ticks in intSek and adds up the last reported current: each tick adds mA / 3600, e.g.
    ''' 1800 mA adds 0.5, which totals mAh when a tick is one second.
    ''' </summary>
    Private Sub TimerDischargeTime_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerDischargeTime.Tick
        'Dieser Timer läuft kontinuierlich weiter, kann also nachdem Entladealgorithmus benutzt werden
        intSek += 1
        publ_sum_mAh += publ_ist_mA / 3600
    End Sub


    ''' <summary>
    ''' Builds the constant-current start frame from five 5-digit fields after "M@008": mode,
    ''' current in mA, a zero field, cut-off voltage in mV and the ramp seconds. For example, 1.5 A,
    ''' 3.0 V and 10 s give "M@008 00004 01500 00000 03000 00010 ~" without the spaces.
    ''' </summary>
    Private Function Get_KonstantEntladeString() As Object
        ' Rounding to two decimals and multiplying by 1000 turns amperes into whole milliamperes,
        ' e.g. 1.5 → "1.50" → 1500; the same thread culture both formats the text and parses it
        ' back.
        Dim temp As String = FormatNumber(clsDat.Discharge_Current, 2) * 1000
        ' sollCurrentNow keeps the set current in amperes with one decimal, e.g. 1500 → "1.5".
        sollCurrentNow = FormatNumber(Int(temp) / 1000, 1)
        ' PadLeft only fills short values up to five digits; a longer value keeps its length and
        ' shifts every later field of the frame.
        temp = temp.PadLeft(5, "0")

        Dim strCutOffU As String = FormatNumber(clsDat.Discharge_CutOfU, 2) * 1000
        strCutOffU = strCutOffU.PadLeft(5, "0")

        ' Int drops any fraction of the ramp seconds.
        Dim strAbschaltzeit As String = Int(clsDat.Rampe_Sekunden)
        strAbschaltzeit = strAbschaltzeit.PadLeft(5, "0")

        Dim sb As New Text.StringBuilder
        sb.Append("M@008")                              'fester Text magic code für Strom- und Abschaltspannung mit Abschaltzeit
        sb.Append("00004")                              '00001 --> mil Speicherung, 00000 ohne
        sb.Append(temp)
        sb.Append("00000")
        sb.Append(strCutOffU)
        sb.Append(strAbschaltzeit)
        sb.Append("~")

        Return sb.ToString

    End Function

    ''' <summary>
    ''' Builds the frame for one step's current, given in mA. With isStartString it builds the
    ''' "M@008" frame with mode 00003, the current, a zero field and clsDat's cut-off voltage, with
    ''' no time field; otherwise it builds the short "M@070 00001" frame that carries only the
    ''' current. Recive_720 passes True in both of its calls.
    ''' </summary>
    Private Function Get_StufenString(mA As String, CutofU As Double, Optional isStartString As Boolean = False) As Object

        '--------------Display Hier wird nur Info-Soll-Strom angezeigt. - M@ 070 00001 xxxx ~ endes myString

        sollCurrentNow = FormatNumber(Int(mA) / 1000, 1)

        ' E.g. "800" becomes "00800", and sollCurrentNow becomes "0.8".
        mA = mA.PadLeft(5, "0")

        ' Same mV conversion as in Get_KonstantEntladeString, e.g. 2.75 V → 2750 → "02750".
        Dim strCutOffU As String = FormatNumber(clsDat.Discharge_CutOfU, 2) * 1000
        strCutOffU = strCutOffU.PadLeft(5, "0")



        Dim sb As New Text.StringBuilder
        If isStartString Then
            sb.Append("M@008")                              'fester Text magic code für Strom- und Abschaltspannung mit Abschaltzeit
            sb.Append("00003")                              '00001 --> mil Speicherung, 00000 ohne
            sb.Append(mA)
            sb.Append("00000")
            sb.Append(strCutOffU)
            sb.Append("~")
        Else
            sb.Append("M@070")
            sb.Append("00001")
            sb.Append(mA)
            sb.Append("~")
        End If
        Return sb.ToString

    End Function

    ''' <summary>
    ''' Reopens the port from scratch with clsDat's port name and the shared BaudRate and
    ''' PortTimeOut, then sends strSend as the first command. Echo is emptied so that no partial
    ''' frame of an earlier session gets parsed, and blnMess True sends incoming frames to the
    ''' measuring branch of Recive_720.
    ''' </summary>
    Private Sub Open_ComPortDischarge(Optional ByVal strSend As String = "")
        'Wird benötigt um 
        'Stufenprogramm
        'Konstant
        '   Entlademodul zu starten
        Try
            Echo = String.Empty

            If SerialPort1.IsOpen Then SerialPort1.Close()

            blnMess = True

            SerialPort1.PortName = clsDat.Dev_ComPort
            SerialPort1.BaudRate = BaudRate
            SerialPort1.ReadTimeout = PortTimeOut
            SerialPort1.WriteTimeout = PortTimeOut

            SerialPort1.Open()

            SerialPort1.Write(strSend)


        Catch ex As Exception
            ' A failed open or write only shows the exception text; blnMess stays True and the
            ' caller carries on.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' Sends a single "!" on each tick while the port is open.
    ''' </summary>
    Private Sub TimerAlive_Tick(sender As Object, e As EventArgs) Handles TimerAlive.Tick
        If SerialPort1.IsOpen = True Then
            SerialPort1.Write("!")
        End If
    End Sub

    ''' <summary>
    ''' The pattern "*M*~*" holds while Echo still has an "M" with a "~" somewhere after it. AD60_OS
    ''' above 7.19 selects Recive_720, and 7.19 or lower selects Recive_Standard; each pass also
    ''' appends whatever has arrived since the last one.
    ''' </summary>
    Private Sub myComPort2_DataReceived(ByVal sender As Object, ByVal e As System.IO.Ports.SerialDataReceivedEventArgs) Handles SerialPort1.DataReceived
        'Controller --> AD60
        'Daten vom Controller zur AD60 senden

        ' One pass handles one frame, so a read that brought more whole frames takes more passes.
        Do
            If AD60_OS > 7.19 Then
                Recive_720()
            Else
                Recive_Standard()
            End If
        Loop While Echo Like "*M*~*"
    End Sub

    ''' <summary>
    ''' Takes the first whole frame, from "M" to the first "~", out of Echo and drops the bytes
    ''' before its "M"; what follows stays in Echo for the next pass of myComPort2_DataReceived.
    ''' Empty while no whole frame is there.
    ''' </summary>
    Private Function Take_Frame() As String
        ' An "M" at index 0 means the buffer is already aligned, and -1 (no "M") leaves it
        ' unchanged.
        If Echo.IndexOf("M") > 0 Then Echo = Echo.Substring(Echo.IndexOf("M"))
        ' Without a "~" after the leading "M", the partial frame stays in Echo for the next read.
        If Not (Echo.StartsWith("M") And Echo.Contains("~")) Then Return ""
        ' E.g. Echo "xxM@001 3700~M@0" yields "M@001 3700~" and leaves "M@0".
        Dim frame As String = Echo.Substring(0, Echo.IndexOf("~") + 1)
        Echo = Echo.Substring(frame.Length)
        Return frame
    End Function

    ''' <summary>
    ''' Handles one frame per call: while blnMess is True it drives the run, otherwise it only waits
    ''' for the code 001 end-voltage reply. On Error Resume Next skips any failing statement, such
    ''' as a Substring on a short frame, and runs the next one.
    ''' </summary>
    Private Sub Recive_720()
        'bei DATA RECEIVED, SERIAL PORT DATA RECEIVED

        On Error Resume Next

        If blnMess Then

            ' ReadExisting can return part of a frame, so data is appended to Echo and a frame is
            ' parsed only once the buffer holds an "M" and a "~" after it.
            Echo &= SerialPort1.ReadExisting()
            Dim tokendex As Integer = Echo.IndexOf("$")

            ' A "$" anywhere in the buffer ends the run. Echo is cleared, dropping any frame that
            ' arrived with it, and blnMess False moves later calls to the result branch. The log
            ' file is closed and the "M@00100000~" request is sent again, so the next code 001
            ' reply carries the end voltage.
            If tokendex > -1 Then '$ = Messung beendet
                Echo = ""
                isRunning = False
                blnMess = False

                clsDat.Discharge_EndTime = Now()

                Call Set_TimerOnOff(False)
                writer.Close()
                writer.Dispose()

                SerialPort1.Write("M@00100000~")
                SetText_DeviceTemp("")
                SetText_AkkuTemp("")
                SetText_DevicePower("")
                SetText_StatusBottom("")


            End If

            ' After a "$", Take_Frame returns empty because Echo was just cleared.
            Dim Command As String = Take_Frame()
            If Command <> "" Then

                Dim DataTempString As String = ""
                ' Characters 2 to 4 are the code after "M@", e.g. "M@008..." → "008" → 8, so
                ' leading zeros do not matter.
                Dim zahl As Short = Trim(Command.Substring(2, 3))
                Select Case zahl
                    Case 1
                        Dim StartVolt As Double

                        ' The 7 characters from index 5 hold millivolts, e.g. "3700" → 3.7 V.
                        DataTempString = Trim(Command.Substring(5, 7))
                        StartVolt = Int(DataTempString) / 1000
                        SetText_StartU(StartVolt)
                        clsDat.Mess_StartU = StartVolt

                        Call SetText_DevicePower("")
                        Call SetText_DeviceTemp("")
                        Call SetText_AkkuTemp("")

                        ' A start voltage of 0 stops here: the port is closed, the timers go off,
                        ' the controls are re-enabled and a message is shown, so no discharge
                        ' command is sent.
                        If StartVolt = 0 Then
                            SerialPort1.Close()
                            Call Set_TimerOnOff(False)
                            Call Set_ControlsOnOff(True)

                            MsgBox(getRMValue("String4"), MsgBoxStyle.Information)

                            Exit Sub
                        End If

                        '-----Wenn Spannung unter 1,2V fällt ist keine AKKU angeschlossen

                        If DataTempString < clsDat.Bat_NennU Then
                            SerialPort1.Close()
                            MsgBox(getRMValue("String5"), MsgBoxStyle.Information)
                            Exit Sub
                        End If
                        Dim AktString As String

                        '--------Messung über Ladeerhaltung mit PreCharge---------------
                        If clsDat.with_PreCharge = True Then
                            ' With pre-charge only the pulsation command is sent and the cut-off
                            ' voltage shown; this branch sends no discharge frame.
                            SerialPort1.Write("M@9400000100000~") 'Pulsation einschalten kann als Bedingung für StartEntladeTestSenarioi

                        Else
                            'Abfrage welcher Typ Funktion gestartet werden soll-----------------------

                            AktString = Get_KonstantEntladeString()

                            ' Without pre-charge the constant-current frame goes out on the 001
                            ' reply whatever Mess_Art is, and the start time and timers are set at
                            ' once.
                            SerialPort1.Write(AktString)

                            clsDat.Discharge_StartTime = Now()

                            Call Set_TimerOnOff(True)
                            Exit Sub


                        End If

                        SetText_CutofVoltage(clsDat.Discharge_CutOfU)

                        'M@25000004,1100,0200,005,123,
                        'Span. in mV; mA------------------------Akt. Entladekapazität in 0,1mAh----------------- Entladezeit sek-------Temp.
                        Exit Sub

                    Case 8
                        'Entladzeit Start
                        If IsDate(firstValueTime) = False Then
                            ' Only the first reading sets firstValueTime and the cut-off time; the
                            ' control timer starts only for a positive cutOffAfter_Minuten, e.g.
                            ' 30 gives an end time 30 minutes after the first reading.
                            firstValueTime = Now
                            endValueTime = Now.AddMinutes(clsDat.cutOffAfter_Minuten)

                            If clsDat.cutOffAfter_Minuten > 0 Then
                                endValueTime = Now.AddMinutes(clsDat.cutOffAfter_Minuten)
                                Call Set_ControlTimerOnOff(True)
                            End If
                        End If

                        ' The first reading makes intCount 1, so the averages below never divide
                        ' by zero.
                        intCount += 1
                        SetText_Status(getRMValue("String7") & intCount & " ")
                        ' Reading fields are 7 characters long and start 8 apart: current in mA at
                        ' 5, voltage in mV at 13, device seconds at 21, then three temperature
                        ' fields at 29, 37 and 45.
                        Dim strMilliAmpere As Long = Trim(Command.Substring(5, 7))
                        publ_ist_mA = strMilliAmpere
                        Dim MilliVolt As Integer = Trim(Command.Substring(13, 7))
                        Dim strAD60Sekunden As String = Trim(Command.Substring(21, 7))
                        publ_ad60_sec = strAD60Sekunden

                        '-----------------------------------
                        Dim strTemp1 As String = Trim(Command.Substring(29, 7))
                        Dim strTemp2 As String = Trim(Command.Substring(45, 7))
                        Dim strTemp3 As String = Trim(Command.Substring(37, 7))
                        Dim strAkkuTemp = ""
                        ' A raw battery value of 25 counts as no reading and leaves the
                        ' temperature empty; other values are offset by 266, e.g. 291 → 25.
                        If IsNumeric(strTemp3) Then
                            If Int(strTemp3) <> 25 Then strAkkuTemp = Int(strTemp3) - 266
                        End If
                        '-----------------------------------
                        Dim newVolt As Double = MilliVolt / 1000
                        ' Mess_Voltage and Mess_CutOffVoltage both take the latest voltage, so
                        ' after the last reading the cut-off voltage is the final measured one.
                        clsDat.Mess_Voltage = newVolt
                        clsDat.Mess_CutOffVoltage = newVolt


                        '1000<-------->2000       2000 = Cut off U
                        ' 1000 = StartU

                        '------------
                        'MilliAmpere - Variable für Berechnung benutzt
                        Dim curr As Double = strMilliAmpere / 1000
                        clsDat.Mess_Current = curr
                        sumCurrent += curr

                        ' Power uses the current in amperes, e.g. 3.7 V × 1.5 A → "5.55".
                        Dim strWatt As String = FormatNumber(curr * newVolt, 2)


                        'Innenwiderstand = Dropspannung / extra mA
                        Dim myRi As Double = FormatNumber(Calculate_Ri(clsDat.Mess_StartU, newVolt, curr), 2)


                        Dim sek As Long = 0                   'EntladeZeit

                        ' The discharge time is the device's seconds plus the ramp seconds, e.g.
                        ' 120 + 10 = 130. A device count of 0 marks the first reading, which runs
                        ' the ramp check and sets intSek to the ramp seconds so that the tick
                        ' counter lines up with sek.
                        Dim strAD60sekLastTime As Long = strAD60Sekunden
                        If IsNumeric(strAD60Sekunden) Then
                            sek = strAD60Sekunden
                        Else
                            sek = 0
                        End If

                        sek += clsDat.Rampe_Sekunden

                        If strAD60sekLastTime = 0 Then '- 0 heißt Start
                            Call check_Rampe_for_Beginn(newVolt, curr)
                            intSek = clsDat.Rampe_Sekunden
                        End If

                        ' The internal resistance from Calculate_Ri is stored and shown only for
                        ' readings within the first four device seconds; later readings still
                        ' chart and log myRi.
                        If CLng(strAD60Sekunden) <= 4 Then '-----------------Innenwiderstand aus AD60
                            SetText_Ri(CStr(CLng(myRi)))
                            clsDat.Mess_Ri = CLng(myRi)

                            clsDat.Mess_RiDropU = newVolt
                        End If

                        clsDat.Mess_Time = sek
                        ' The average current is the running sum of amperes divided by the number
                        ' of readings, e.g. 1.5 + 1.4 over 2 → 1.45.
                        clsDat.Mess_AVGC = sumCurrent / intCount

                        Call CountSektoren(newVolt)

                        SetText_IstSpannung(MilliVolt)
                        SetText_IstStrom(strMilliAmpere)
                        SetText_IstKapazität(publ_sum_mAh)
                        SetText_DischargeTime(sek)

                        ' The raw device value is offset by 273, e.g. 298 → 25.
                        Dim strDeviceT As String = Int(strTemp2) - 273
                        SetText_DeviceTemp(strDeviceT)

                        If Int(strTemp3) = 25 Then
                            SetText_AkkuTemp("")
                        Else

                            SetText_AkkuTemp(strAkkuTemp)
                        End If

                        Dim myWatt As Double = newVolt * (strMilliAmpere / 1000)
                        SetText_DevicePower(myWatt)
                        ' SumWattSec adds one watt value per reading, so each reading counts as
                        ' one second; dividing by 3600 shows watt-hours, e.g. 3600 readings at 1 W
                        ' → 1.
                        SumWattSec += myWatt

                        SetText_IstWattSekunde(SumWattSec / 60 / 60) '- wenn kein WattWertzahler vorhanden, dann Wattzeiten für Akkulaung in

                        sumVolt += newVolt
                        ' Same running mean for voltage, e.g. 3.8 + 3.6 over 2 → 3.7.
                        avgVolt = sumVolt / intCount
                        clsDat.Mess_AVGU = avgVolt

                        SetText_AVGSpannung(avgVolt)

                        Call Set_SeriesPoints(newVolt, curr, sek, myRi)

                        ' Each reading becomes one semicolon-separated line: mA, voltage, intSek,
                        ' whole mAh, Mess_Energy, average voltage, battery temperature, Ri, mA
                        ' again, reading count, time, watts and device temperature. The line goes
                        ' both to myAL and to the log file.
                        Dim myTempStr As New Text.StringBuilder
                        myTempStr.Append(strMilliAmpere)
                        myTempStr.Append(";")
                        myTempStr.Append(FormatNumber(newVolt, 3))
                        myTempStr.Append(";")
                        myTempStr.Append(intSek)
                        myTempStr.Append(";")
                        myTempStr.Append(Int(publ_sum_mAh))
                        myTempStr.Append(";")
                        myTempStr.Append(FormatNumber(clsDat.Mess_Energy, 2))
                        myTempStr.Append(";")
                        myTempStr.Append(FormatNumber(avgVolt, 3))
                        myTempStr.Append(";")
                        myTempStr.Append(strAkkuTemp)
                        myTempStr.Append(";")
                        myTempStr.Append(myRi)
                        myTempStr.Append(";")
                        myTempStr.Append(strMilliAmpere)
                        myTempStr.Append(";")
                        myTempStr.Append(intCount)
                        myTempStr.Append(";")
                        myTempStr.Append(Now())
                        myTempStr.Append(";")
                        myTempStr.Append(strWatt)
                        myTempStr.Append(";")
                        myTempStr.Append(strDeviceT)

                        myAL.Add(myTempStr.ToString)

                        writer.WriteLine(myTempStr.ToString)
                        myTempStr.Clear()

                        ' Check_Stufen runs on every reading, after it is logged.
                        Call Check_Stufen()
                        Exit Sub

                    Case 250
                        ' Code 250 carries the internal resistance in the 5 characters from index
                        ' 5 and the drop voltage in the 5 from index 10; a non-numeric resistance
                        ' is shown and stored as 0.
                        DataTempString = Trim(Command.Substring(5, 5))
                        If Not IsNumeric(DataTempString) Then DataTempString = 0
                        SetText_Ri(DataTempString)
                        clsDat.Mess_Ri = Int(DataTempString)

                        DataTempString = Trim(Command.Substring(10, 5))
                        clsDat.Mess_RiDropU = DataTempString

                        SetText_Status(getRMValue("String8"))
                        Call SetText_DevicePower("")
                        Call SetText_DeviceTemp("")
                        Call SetText_AkkuTemp("")

                        ' With pre-charge a further 940 command is sent and no discharge frame
                        ' goes out from this branch; otherwise the constant or step discharge
                        ' starts here.
                        If clsDat.with_PreCharge = True Then
                            'Wenn PreCharge pulsiert

                            SerialPort1.Write("M@940000100001~")

                        Else

                            If clsDat.Mess_Art = CTyp_Messart.Konstant_Entladung Then
                                Dim Strom As String = Get_KonstantEntladeString()
                                SerialPort1.Write(Strom)

                                clsDat.Discharge_StartTime = Now()
                                Call Set_TimerOnOff(True)


                            Else
                                'Stufenprogramm
                                Call SetColor_Grid(Color.YellowGreen)

                                ' A step start sends two frames: first the step's current as a
                                ' start frame, then the step's own cut-off voltage as code 071,
                                ' e.g. 2.9 V → "02900" → "M@0710000102900~". ArrayStufe is
                                ' advanced past this step in between.
                                Dim StromString As String = Get_StufenString(TempAr.clsMilliAmpere, TempAr.clsAbschaltU, True)
                                SerialPort1.Write(StromString)
                                ArrayStufe += 1

                                '--------Abschaltspannung aus Array übergeben-----------
                                ' M@07 100001 00003 ~
                                ' M@0700010000 ~
                                ' M@07100001xxxxx~
                                Dim strCutOffU As String = FormatNumber(TempAr.clsAbschaltU, 2) * 1000
                                strCutOffU = strCutOffU.PadLeft(5, "0")

                                StromString = "M@07100001" & strCutOffU & "~"
                                SerialPort1.Write(StromString)


                                clsDat.Discharge_StartTime = Now()
                                Call Set_TimerOnOff(True)

                            End If

                            Exit Sub
                        End If

                    Case 940
                        '-------------wenn Zurücksetzen Programm anders starten!
                        '--------------------------------------------------------------------------------

                        If clsDat.Mess_Art <> CTyp_Messart.Konstant_Entladung Then
                            ' Step programs get the same two-frame start as under code 250; a
                            ' constant discharge sends the constant frame instead, and both paths
                            ' then set the start time and timers.
                            Dim StromString As String = Get_StufenString(TempAr.clsMilliAmpere, TempAr.clsAbschaltU, True)
                            SerialPort1.Write(StromString)
                            ArrayStufe += 1

                            '--------Abschaltspannung aus Array übergeben-----------
                            ' M@07 100001 00003 ~
                            ' M@0700010000 ~
                            ' M@07100001xxxxx~
                            Dim strCutOffU As String = FormatNumber(TempAr.clsAbschaltU, 2) * 1000
                            strCutOffU = strCutOffU.PadLeft(5, "0")

                            StromString = "M@07100001" & strCutOffU & "~"
                            SerialPort1.Write(StromString)


                        Else
                            Dim Strom As String = Get_KonstantEntladeString()
                            SerialPort1.Write(Strom)

                        End If


                        clsDat.Discharge_StartTime = Now()
                        Call Set_TimerOnOff(True)

                        '----sollcurrentSpannungsabfrage
                        'M@021000 01 09500~ Buchstabe "v" und 2 Stellen nach dem Kömma
                End Select
            End If 'If TempString. --> Ende

        Else
            'Messung beendet, Endspannung lesen und Ergebnis berechnen

            Echo &= SerialPort1.ReadExisting()

            Dim Command As String = Take_Frame()
            If Command <> "" Then

                Dim DataTempString As String = ""
                Dim zahl As Short = Trim(Command.Substring(2, 3))
                ' Only code 001 is acted on here; any other frame is lost, because Take_Frame has
                ' already removed it from Echo.
                If zahl = 1 Then
                    DataTempString = Trim(Command.Substring(5, 7))
                    Dim EofVolt As Double = Int(DataTempString) / 1000
                    clsDat.Mess_EofOffVoltage = EofVolt
                    SerialPort1.Close()

                    ' Only the code 001 reply, the end voltage, gives the result; a late frame
                    ' waits for it. Ratio = average A / nominal Ah, e.g. 1.0 / (2000 / 1000) = 0.5.
                    clsDat.Mess_CurrentRatio = FormatNumber(clsDat.Mess_AVGC / (clsDat.Bat_NennC / 1000), 1)
                    clsDat.Mess_API = AP_Index.Get_API(clsDat)
                    Call Set_ResultOnOff(True)
                    ' ActionStatus 3 marks a finished result, which lblNew_Click asks about before
                    ' a new measurement; a status of 6 is kept as it is.
                    If ActionStatus <> 6 Then ActionStatus = 3
                    SetText_Status(getRMValue("String9"))
                    Call Resize_Chart1_Points_after_discharge(True)
                    Call Check_Autoarchivierung()
                End If
            End If

        End If

    End Sub

End Class
