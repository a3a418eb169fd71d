' These routines push measurement values from any thread onto the form's display panels, labels,
' timers, chart and step-progress grid. Each one checks InvokeRequired on the control it changes
' and, when called off the UI thread, calls itself again through a SetTextCallback,
' SetBooleanCallback or SetColorCallback delegate with Me.Invoke, so the real update always runs
' on the UI thread. Values are compared with nominal figures held in clsDat to choose an icon
' glyph and colour band. SetText_IstWattSekunde also writes the energy and energy percentage back
' to clsDat, and Set_ResultOnOff later reads that percentage. The grid routines pick rows by the
' shared step counter ArrayStufe.
Imports TelsaTro
Imports System.Runtime.InteropServices.Marshal
Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Threading
Imports System.Windows.Forms.DataVisualization.Charting



Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    '========================================================================================
    'global variables
    '========================================================================================

    '========================================================================================
    'Display-Controls
    '========================================================================================

    'set DischargeTime
    Private Sub SetText_DischargeTime(ByVal sekZeit As String)
        ' InvokeRequired required compares the thread ID of the 
        ' calling thread to the thread ID of the creating thread. 
        ' If these threads are different, it returns true. 
        If Me.UcDisplayPanel3.InvokeRequired Then
            ' Invoke waits for the UI-thread call to finish, so the caller continues only after
            ' the panel has been updated, and the Else branch below runs only on the UI thread.
            Dim d As New SetTextCallback(AddressOf SetText_DischargeTime)
            Me.Invoke(d, New Object() {sekZeit})

        Else
            ' CLng raises an exception for text that is not numeric, and decimals are rounded, so
            ' "59.6" is shown as 60 sec.
            Me.UcDisplayPanel3.text_Value = CLng(sekZeit) & " sec."
            Me.UcDisplayPanel3.text_Info = Show_FormatZeit(CLng(sekZeit))


            ' Elapsed seconds as a percentage of the planned discharge time: 1800 s of a 3600 s
            ' Discharge_Time gives 50.
            Dim przZeit As Long = CLng((CLng(sekZeit) * 100) / clsDat.Discharge_Time)
            Me.TestBar_Sec.Value = przZeit

            ' Because przZeit is a whole number, the bands have no gaps: 0–50 gives the low glyph
            ' "6", 51–70 the middle glyph "4", and anything above 70 or below 0 the high glyph
            ' "5".
            Select Case przZeit
                Case 0 To 50
                    Me.UcDisplayPanel3.text_Icon = "6"
                    Me.UcDisplayPanel3.IconFontColor = Farbschema.IcoColRunter
                Case 51 To 70
                    Me.UcDisplayPanel3.text_Icon = "4"
                    Me.UcDisplayPanel3.IconFontColor = Farbschema.IcoColMitte
                Case Else
                    Me.UcDisplayPanel3.text_Icon = "5"
                    Me.UcDisplayPanel3.IconFontColor = Farbschema.IcoColHoch
            End Select
        End If
    End Sub

    'set Wh
    Private Sub SetText_IstWattSekunde(ByVal [text] As String)
        ' After any runtime error, such as a failed conversion, execution continues with the next
        ' statement, so the remaining display updates and clsDat writes still run.
        On Error Resume Next

        If Me.UcDisplayPanel2.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetText_IstWattSekunde)
            Me.Invoke(d, New Object() {text})
        Else

            Dim value As Double = CDbl(text)
            Me.UcDisplayPanel2.text_Value = FormatNumber(value, 2, , , ) & " Wh"


            'Nenn Wert kann auch abweichen
            '----------------------------------------------------------------------
            Dim maxWh As Double = clsDat.Bat_NennWh

            ' Measured energy as a percentage of nominal energy: 30 Wh against a Bat_NennWh of 60
            ' Wh gives 50.0. The result can go above 100.
            Dim przEnergie As Double = value * 100 / maxWh

            Me.UcDisplayPanel2.text_Info = FormatNumber(przEnergie, 1, , , ) & "%"

            ' Int rounds down, so 50.9 % moves the bar to 50.
            Me.TestBar_Wh.Value = Int(przEnergie)

            ' Set_ResultOnOff passes Mess_EnergyPrz to Get_Result, so the result panel reflects
            ' the last value stored here.
            clsDat.Mess_EnergyPrz = przEnergie
            clsDat.Mess_Energy = value

            ' Select Case takes the first matching case, so exactly 50 falls in the low band. The
            ' second band therefore covers values above 50 up to 70 (50.5 gives "4"), and 70.1 or
            ' a negative value takes Case Else.
            Select Case przEnergie
                Case 0 To 50
                    Me.UcDisplayPanel2.text_Icon = "6"
                    Me.UcDisplayPanel2.IconFontColor = Farbschema.IcoColRunter
                Case 50 To 70
                    Me.UcDisplayPanel2.text_Icon = "4"
                    Me.UcDisplayPanel2.IconFontColor = Farbschema.IcoColMitte
                Case Else
                    Me.UcDisplayPanel2.text_Icon = "5"
                    Me.UcDisplayPanel2.IconFontColor = Farbschema.IcoColHoch
            End Select

        End If
    End Sub

    'set AVGSpannung
    Private Sub SetText_AVGSpannung(ByVal [text] As String)

        ' InvokeRequired required compares the thread ID of the 
        ' calling thread to the thread ID of the creating thread. 
        ' If these threads are different, it returns true. 
        If Me.UcDisplayPanel4.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetText_AVGSpannung)
            Me.Invoke(d, New Object() {text})

        Else
            ' The panel text shows two decimals, and the comparison below uses the same rounded
            ' value.
            Me.UcDisplayPanel4.text_Value = FormatNumber(CDbl(text), 2, , , ) & "V"

            ' The value is rounded to two decimals before it is compared, so 12.004 V against a
            ' nominal 12 V takes the equal branch and shows 0.00 %.
            Dim value As Double = CDbl(FormatNumber(CDbl(text), 2, , , ))
            If value < clsDat.Bat_NennU Then

                Me.UcDisplayPanel4.text_Icon = "6"
                Me.UcDisplayPanel4.IconFontColor = Farbschema.IcoColRunter
                ' Below nominal, the deviation is computed as a positive number and a minus sign
                ' is put in front: 11.4 V against 12 V gives 100 − 95 = 5.00, shown as "-5.00%
                ' (12V)".
                Dim przAbweichung As Double = 100 - ((value * 100) / clsDat.Bat_NennU)
                Me.UcDisplayPanel4.text_Info = "-" & FormatNumber(przAbweichung, 2, , , ) & "%  (" & clsDat.Bat_NennU & "V)"

            ElseIf value = clsDat.Bat_NennU Then

                Me.UcDisplayPanel4.text_Icon = "4"
                Me.UcDisplayPanel4.IconFontColor = Farbschema.IcoColMitte
                Me.UcDisplayPanel4.text_Info = FormatNumber(0, 2, , , ) & "%  (" & clsDat.Bat_NennU & "V)"
            Else
                Me.UcDisplayPanel4.text_Icon = "5"
                Me.UcDisplayPanel4.IconFontColor = Farbschema.IcoColHoch

                ' Above nominal, no plus sign is added: 12.6 V against 12 V gives 105 − 100 =
                ' 5.00, shown as "5.00%  (12V)".
                Dim przAbweichung As Double = ((value * 100) / clsDat.Bat_NennU) - 100
                Me.UcDisplayPanel4.text_Info = FormatNumber(przAbweichung, 2, , , ) & "%  (" & clsDat.Bat_NennU & "V)"
            End If

        End If

    End Sub

    'ShowResult Ri
    Private Sub SetText_Ri(ByVal [text] As String)
        If Me.UcDisplayPanel5.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetText_Ri)
            Me.Invoke(d, New Object() {text})
        Else

            ' IsNumeric guards the CLng below. Decimal input is rounded for the band check, but
            ' text_Value still shows the text exactly as it was received.
            If IsNumeric(text) Then
                Me.UcDisplayPanel5.text_Value = text & " mΩ"

                Dim value As Long = CLng(text)
                ' Bands in milliohms: 0 shows no glyph and the String43 message; 1–120 uses the
                ' high glyph "5"; 121–250 uses the middle glyph "4"; anything above 250, or a
                ' negative value, uses the low glyph "6". For example, 95 takes the first band.
                ' Lower resistance gets the high-colour glyph here.
                If value = 0 Then
                    Me.UcDisplayPanel5.text_Icon = ""
                    Me.UcDisplayPanel5.text_Value = "0 mΩ"
                    Me.UcDisplayPanel5.text_Info = getRMValue("String43")
                    Exit Sub
                ElseIf value >= 1 And value <= 120 Then
                    Me.UcDisplayPanel5.text_Icon = "5"
                    Me.UcDisplayPanel5.IconFontColor = Farbschema.IcoColHoch
                    Me.UcDisplayPanel5.text_Info = getRMValue("UcDisplayPanel5_Result1to120")
                    Exit Sub
                ElseIf value >= 121 And value <= 250 Then
                    Me.UcDisplayPanel5.text_Icon = "4"
                    Me.UcDisplayPanel5.IconFontColor = Farbschema.IcoColMitte
                    Me.UcDisplayPanel5.text_Info = getRMValue("UcDisplayPanel5_Result121to250")
                    Exit Sub
                Else
                    Me.UcDisplayPanel5.text_Icon = "6"
                    Me.UcDisplayPanel5.IconFontColor = Farbschema.IcoColRunter
                    Me.UcDisplayPanel5.text_Info = getRMValue("UcDisplayPanel5_Resultelse")
                    Exit Sub
                End If
            Else
                ' A dash is handled the same way as a zero reading. Any other non-numeric text
                ' shows "? mΩ" and leaves the icon and its colour as they were.
                If text = "-" Then
                    Me.UcDisplayPanel5.text_Icon = ""
                    Me.UcDisplayPanel5.text_Value = "0 mΩ"
                    Me.UcDisplayPanel5.text_Info = getRMValue("String43")
                Else
                    Me.UcDisplayPanel5.text_Value = "? mΩ"
                    Me.UcDisplayPanel5.text_Info = getRMValue("UcDisplayPanel5_Result0")
                End If
            End If
        End If
    End Sub

    'ShowStatus StartU
    Private Sub SetText_StartU(ByVal [text] As String)

        If Me.lblVal_StartVoltage.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetText_StartU)
            Me.Invoke(d, New Object() {[text]})
        Else
            If IsNumeric(text) Then
                ' Tag keeps the unformatted value for later use while Text shows two decimals.
                ' Non-numeric input clears Text but leaves the Tag from the last numeric value.
                Me.lblVal_StartVoltage.Tag = text
                Me.lblVal_StartVoltage.Text = FormatNumber(CDbl(text), 2, , , ) & "V"

            Else
                Me.lblVal_StartVoltage.Text = ""
            End If
        End If
    End Sub




    'ShowStatus
    Private Sub SetText_Status(ByVal [text] As String)

        ' InvokeRequired required compares the thread ID of the 
        ' calling thread to the thread ID of the creating thread. 
        ' If these threads are different, it returns true. 
        If Me.lblStatus.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetText_Status)
            Me.Invoke(d, New Object() {[text]})

        Else
            ' When a step is active, the step number is added after the resource label String11,
            ' giving the text, a space, the label, ": " and the number, such as ": 3".
            If ArrayStufe = 0 Then
                Me.lblStatus.Text = text
            Else
                Me.lblStatus.Text = text & " " & getRMValue("String11") & ": " & ArrayStufe
            End If
        End If
    End Sub

    'ShowStatus
    Private Sub SetText_StatusBottom(ByVal [text] As String)

        ' InvokeRequired required compares the thread ID of the 
        ' calling thread to the thread ID of the creating thread. 
        ' If these threads are different, it returns true. 
        If Me.lblStatus.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetText_StatusBottom)
            Me.Invoke(d, New Object() {[text]})

        Else
            ' Writes the same label as SetText_Status but never adds the step suffix.
            Me.lblStatus.Text = text
        End If

    End Sub


    'ShowStatus DevicePower
    Private Sub SetText_DevicePower(ByVal [text] As String)

        ' InvokeRequired required compares the thread ID of the 
        ' calling thread to the thread ID of the creating thread. 
        ' If these threads are different, it returns true. 
        If Me.lblDevicePower.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetText_DevicePower)
            Me.Invoke(d, New Object() {[text]})

        Else
            If IsNumeric(text) Then
                ' Load as a percentage of Dev_MaxWatt, rounded to a Short: 150 W against a 300 W
                ' maximum gives "(load 50%)".
                Dim nPrz As Short = CShort((CDbl(text) * 100) / clsDat.Dev_MaxWatt)
                Me.lblDevicePower.Text = clsDat.Dev_Name & getRMValue("String23") & ": " & FormatNumber(CDbl(text), 1, , , ) & " W (load " & nPrz & "%)"
                Exit Sub
            End If
            ' Reached only for non-numeric text, because the numeric branch leaves the method with
            ' Exit Sub.
            Me.lblDevicePower.Text = ""
        End If

    End Sub


    'Show Status Device Temperatur
    Private Sub SetText_DeviceTemp(ByVal [text] As String)

        If Me.lblDeviceTemp.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetText_DeviceTemp)
            Me.Invoke(d, New Object() {[text]})
        Else
            If IsNumeric(text) Then
                Me.lblDeviceTemp.Text = "/  Device Temperature: " & text & "°C"
                Me.lblDeviceTemp.Text = "/ " & getRMValue("String24") & ": " & text & "°C"

            Else

                Me.lblDeviceTemp.Text = ""
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the battery temperature with a fixed English caption, unlike the device temperature,
    ''' which uses a resource string. Non-numeric input clears the label.
    ''' </summary>
    Private Sub SetText_AkkuTemp(ByVal [text] As String)

        If Me.lblAkkuTemp.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetText_AkkuTemp)
            Me.Invoke(d, New Object() {[text]})
        Else
            If IsNumeric(text) Then
                Me.lblAkkuTemp.Text = "/  Akku Temperature: " & text & "°C"
            Else
                Me.lblAkkuTemp.Text = ""
            End If
        End If
    End Sub

    'Timer Discharge and Alive
    Private Sub Set_TimerOnOff(ByVal bol As Boolean)

        ' This checks the form itself because it changes two timers. The discharge and alive
        ' timers are always switched on or off together.
        If Me.InvokeRequired Then
            Dim d As New SetBooleanCallback(AddressOf Set_TimerOnOff)
            Me.Invoke(d, New Object() {bol})
        Else
            Me.TimerDischargeTime.Enabled = bol
            Me.TimerAlive.Enabled = bol

        End If

    End Sub


    ''' <summary>
    ''' With True, PanelResult is docked over PanelTop, filled from clsDat, the toolbar labels
    ''' switch to the result actions, TimerSizeChange starts and Load_Chart2 runs. With False, only
    ''' the result panel and the save, print and compare labels are hidden; the chart and series
    ''' labels and the start/stop controls stay as they were.
    ''' </summary>
    Private Sub Set_ResultOnOff(ByVal bol As Boolean)

        If Me.PanelTop.InvokeRequired Then
            Dim d As New SetBooleanCallback(AddressOf Set_ResultOnOff)
            Me.Invoke(d, New Object() {bol})
        Else
            If bol = True Then
                ' Adding the panel to PanelTop.Controls makes PanelTop its parent, and
                ' BringToFront keeps it above the other docked children.
                Me.PanelTop.Controls.Add(Me.PanelResult)
                Me.PanelResult.Dock = System.Windows.Forms.DockStyle.Fill
                Me.PanelResult.Visible = True
                Me.PanelResult.BringToFront()

                'Daten einsetzen
                Me.lblResult_APIcap.Text = getRMValue("lblResult_APIcap1")

                Me.lblResult_API.Text = FormatNumber(clsDat.Mess_CutOffVoltage, 3, , , ) & " V"

                Me.lblResult_AVGC.Text = FormatNumber(clsDat.Mess_AVGC, 2, , , ) & " A"

                Me.lblResult_chemSys.Text = Get_ChemSysName(clsDat.Bat_Chemistry)

                ' Bat_NennC is held in thousandths of an ampere-hour, so 2500 is shown as "2.50
                ' Ah".
                Me.lblResult_NennC.Text = FormatNumber(clsDat.Bat_NennC / 1000, 2, , , ) & " Ah"
                Me.lblResult_NennU.Text = FormatNumber(clsDat.Bat_NennU, 1, , , ) & " V"
                Me.lblResult_NennWh.Text = FormatNumber(clsDat.Bat_NennWh, 2, , , ) & " Wh"

                ' Mess_EnergyPrz was last set by SetText_IstWattSekunde, so the energy update must
                ' run before this panel is shown.
                Me.lblResult_Result.Text = Get_Result(clsDat.Mess_EnergyPrz)

                Me.lblResult_StartU.Text = FormatNumber(clsDat.Mess_StartU, 2, , , ) & " V"
                Me.lblSave.Visible = True
                Me.lblSave.Enabled = True
                Me.lblPrint.Enabled = True
                Me.lblPrint.Visible = True
                Me.lblCompare.Visible = True
                Me.lblChangeChart.Visible = True
                Me.lblChartSeries.Visible = True
                Me.lblChangeCurrent.Visible = False
                Me.lblStartStop.Visible = False
                Me.lblViewStepProgress.Visible = False
                Me.TimerSizeChange.Enabled = True

                Load_Chart2()
            Else

                Me.lblSave.Visible = False
                Me.PanelResult.Visible = False

                Me.lblPrint.Visible = False

                Me.lblCompare.Visible = False

            End If
        End If

    End Sub

    'Chart1
    Private Sub Resize_Chart1_Points_after_discharge(ByVal bol As Boolean)

        ' A malformed row only skips the statement that failed. Plotting continues with the values
        ' the mess_ variables still hold.
        On Error Resume Next

        'abbruch
        '=================================================================
        If bol = False Then Exit Sub

        'hat datei 100 von 200 punkten 
        '=================================================================
        If Me.Chart1.InvokeRequired Then
            Dim d As New SetBooleanCallback(AddressOf Resize_Chart1_Points_after_discharge)
            Me.Invoke(d, New Object() {bol})
        Else
            Me.Cursor = Cursors.WaitCursor

            'Nach welchen punkten soll ich gruppieren
            '--------------------------------------------------------------
            Dim TeilerValue As Short = 0
            ' Points are thinned only when the run has more seconds than MaxChartPoints. Otherwise
            ' the cursor is reset and nothing is added. For example, 3600 s with 200 points gives
            ' a divisor of 18, and CShort rounds 1.2 down to 1, so the divisor is at least 1 here.
            If clsDat.Mess_Time > MaxChartPoints Then

                ' The chart colours are set before any points are added.
                Call Set_ChartColors()


                TeilerValue = CShort(clsDat.Mess_Time / MaxChartPoints)
                Dim bolTeilerValue As Boolean = True

                Me.TeilerFromOpenDocument = TeilerValue

            Else
                Me.Cursor = Cursors.Default
                Exit Sub

            End If

            'adden
            '--------------------------------------------------------------
            Dim teilAmp As Long = 0
            Dim locAmpere As Double = 0
            Dim locVolt As Double = 0

            Dim Mess_Index_insert As Long = 0
            Dim Mess_Index_insert_total As Long = 0

            Dim mess_mA As String
            Dim mess_volt As String
            Dim mess_sek As String
            Dim mess_mAh As String
            Dim mess_Wh As String
            Dim mess_AVGVolt As String
            Dim mess_AkkuTemp As String

            ' Each ArrayList entry becomes one array element, as long as no entry itself contains
            ' "#".
            Dim strZeilen As String = String.Join("#", TryCast(myAL.ToArray(GetType(String)), String()))
            Dim arrZeilen As String() = strZeilen.Split("#")
            Dim zeile As Long = 0

            For zeile = 0 To arrZeilen.Length - 1
                Dim strZeile As String = arrZeilen(zeile)
                Dim spalte As Short = 0
                ' The fields are mA, volts, seconds, mAh, Wh, average volts and battery
                ' temperature. Columns after the seventh are ignored. The variables are declared
                ' outside the loop, so a short row keeps the values left over from the previous
                ' row.
                Dim data() As String = strZeile.Split(";")

                'Mess-Zeile aus Datenbank auslesen und splitten
                '---------------------------------------------------------------------
                For spalte = 0 To data.Length - 1
                    If spalte = 0 Then
                        mess_mA = data(spalte)
                    ElseIf spalte = 1 Then
                        mess_volt = data(spalte)
                    ElseIf spalte = 2 Then
                        mess_sek = data(spalte)
                    ElseIf spalte = 3 Then
                        mess_mAh = data(spalte)
                    ElseIf spalte = 4 Then
                        mess_Wh = data(spalte)
                    ElseIf spalte = 5 Then
                        mess_AVGVolt = data(spalte)
                    ElseIf spalte = 6 Then
                        mess_AkkuTemp = data(spalte)
                    End If

                Next

                'TEILER INDEX stimmt und ist ungleich 0
                '--------------------------------------------------------------------------
                If Mess_Index_insert = TeilerValue Or Mess_Index_insert = 0 Or TeilerValue = 0 Then

                    ' Mess_Index_insert counts the rows since the last plotted one. Row 0 is
                    ' plotted, the counter is reset to 0 and then raised to 1 below, and it
                    ' reaches TeilerValue again 18 rows later. With a divisor of 18, rows 0, 18,
                    ' 36 and so on are plotted.
                    locVolt = CDbl(mess_volt)

                    ' Milliamperes become amperes. Both series round to one decimal through
                    ' FormatNumber and back, and the X value is the seconds text as read.
                    locAmpere = Int(mess_mA) / 1000
                    Series1.Points.AddXY(mess_sek, Convert.ToDouble(FormatNumber(locVolt, 1, , , )))
                    Series2.Points.AddXY(mess_sek, Convert.ToDouble(FormatNumber(locAmpere, 1, , , )))

                    Mess_Index_insert = 0
                    ' Counts the plotted points, which the check after the loop compares with the
                    ' run length.
                    Mess_Index_insert_total = Mess_Index_insert_total + 1

                End If

                Mess_Index_insert = Mess_Index_insert + 1
                teilAmp = teilAmp + 1
            Next

            ' Thinning leaves fewer points than seconds (200 < 3600 in the example above), so a
            ' closing point labelled with Mess_Time and a trailing space is added. It uses the
            ' last row's unrounded voltage and current.
            If Mess_Index_insert_total < clsDat.Mess_Time Then
                Series1.Points.AddXY(clsDat.Mess_Time & " ", Convert.ToDouble(mess_volt))
                Series2.Points.AddXY(clsDat.Mess_Time & " ", Convert.ToDouble(Int(mess_mA) / 1000))
            End If

            Me.Cursor = Cursors.Default
        End If

    End Sub

    ''' <summary>
    ''' Colours column 1 of the grid row for the current step, ArrayStufe.
    ''' </summary>
    Private Sub SetColor_Grid(ByVal col As System.Drawing.Color)

        If fStepProg.DataGridView1.InvokeRequired Then
            Dim d As New SetColorCallback(AddressOf SetColor_Grid)
            Me.Invoke(d, New Object() {col})
        Else
            fStepProg.DataGridView1.Rows(ArrayStufe).Cells(1).Style.BackColor = col
        End If
    End Sub

    'ShowStatus
    Private Sub SetText_Datagridview(ByVal [text] As String)

        ' Writes to the row of the step before ArrayStufe: column 6 gets StepAvgVolt with three
        ' decimals and column 3 gets the new text. ArrayStufe must be at least 1 for the row index
        ' to be valid.
        If fStepProg.DataGridView1.InvokeRequired Then
            Dim d As New SetTextCallback(AddressOf SetText_Datagridview)
            Me.Invoke(d, New Object() {[text]})
        Else

            'the avg voltage must be saved in grid
            '----------------------------------------
            fStepProg.DataGridView1.Rows(ArrayStufe - 1).Cells(6).Value = FormatNumber(Me.StepAvgVolt, 3, , , )

            'new value
            fStepProg.DataGridView1.Rows(ArrayStufe - 1).Cells(3).Value = text
        End If

    End Sub

    'StepProgress must be reset after every ADC_Stop_Inject = TRUE (cmd stop during measure, ADC-meaqure progress)
    'DataGridViewStepProgress Last Entry must be Reset
    '--------------------------------------------------------------------
    Private Sub SetText_ResetDatagridview(ByVal [text] As String)

        ' InvokeRequired required compares the thread ID of the 
        ' calling thread to the thread ID of the creating thread. 
        ' If these threads are different, it returns true. 
        If fStepProg.DataGridView1.InvokeRequired Then
            ' The reset sets column 3 to 0 in the row two places before ArrayStufe, so ArrayStufe
            ' must be at least 2 for the row index to be valid.
            Dim d As New SetTextCallback(AddressOf SetText_ResetDatagridview)
            Me.Invoke(d, New Object() {[text]})

        Else

            'old value (if not zero)
            fStepProg.DataGridView1.Rows(ArrayStufe - 2).Cells(3).Value = 0


        End If

    End Sub


End Class
