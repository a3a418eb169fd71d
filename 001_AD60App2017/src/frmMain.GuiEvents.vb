' Handles the main window's display behaviour: resizing label fonts to fit their boxes, loading a
' colour scheme from XML, opening the current-change dialog and confirming a test stop. A timer
' tick triggers do_Responsive, which calls ChangeLabelSizeFont for each label; that method
' measures text with MeasureString and shrinks it through Change_LabelFontSize. LoadColorSchema
' fills the shared Farbschema object and then calls SetColorSchema, which copies those colours
' onto the controls. The current-change dialog takes its colours from the controls, so it follows
' whichever scheme was last applied.
Imports System.IO
Imports System.Xml
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region "GUI Ereignisse"


    ''' <summary>
    ''' Sets a pixel font whose size is the label height divided by Zoom, then shrinks it step by
    ''' step until the text fits the width. For example, a 50 px high label with Zoom 2.5 gets 20
    ''' px. If that is too wide, the divisor rises by 0.1 from Zoom toward 7 and the loop stops at
    ''' the first size that fits. If nothing fits, the font stays at about height/7, which is 7 px
    ''' for a 50 px label. On Error Resume Next means a failing step is skipped rather than
    ''' reported.
    ''' </summary>
    Private Sub ChangeLabelSizeFont(ByVal myLabel As Label, ByVal Zoom As Single)
        On Error Resume Next
        ' The Single result is rounded into Int16 here and again inside the loop, so neighbouring
        ' divisors can give the same size.
        Dim FontSize As Int16 = myLabel.Height / Zoom
        Dim newFont As New Font(myLabel.Font.Name, FontSize, GraphicsUnit.Pixel)
        myLabel.Font = newFont
        Dim stringSize As New SizeF()
        stringSize = MeasureString(myLabel.Text, newFont)
        If stringSize.Width > myLabel.Width Then
            ' The first pass uses i = Zoom, which repeats the starting size once before it begins
            ' to shrink. A Zoom of 7 or more skips the loop entirely.
            For i As Single = Zoom To 7 Step 0.1
                FontSize = myLabel.Height / i
                Console.WriteLine("fontsize =  {0}", FontSize)
                Change_LabelFontSize(myLabel, FontSize)
                stringSize = MeasureString(myLabel.Text, myLabel.Font)
                Console.WriteLine(FormatNumber(i, 1) & " " & myLabel.Name & " - FontSize: " & FontSize & " Label1.Height: " & myLabel.Height & " / Font.Height: " & stringSize.Height)
                Console.WriteLine(FormatNumber(i, 1) & " " & myLabel.Name & " - FontSize: " & FontSize & " Label1.Width:  " & myLabel.Width & "  / Font.Width:  " & stringSize.Width)
                If stringSize.Width < myLabel.Width Then
                    Exit Sub
                End If
            Next i
        End If
    End Sub
    ''' <summary>
    ''' Measures on a 1x1 bitmap's Graphics so text can be sized without drawing on any control;
    ''' both objects are disposed when the result is returned.
    ''' </summary>
    Private Function MeasureString(s As String, font As Font) As SizeF
        Using bitmap As New Bitmap(1, 1)
            Using g As Graphics = Graphics.FromImage(bitmap)
                Return g.MeasureString(s, font)
            End Using
        End Using
    End Function
    ''' <summary>
    ''' Only the font family name is kept. Style such as bold is not carried over to the new
    ''' pixel-sized font.
    ''' </summary>
    Private Sub Change_LabelFontSize(myLabel As Label, fs As Int16)
        Dim newFont As New Font(myLabel.Font.Name, fs, GraphicsUnit.Pixel)
        myLabel.Font = newFont
    End Sub

    ''' <summary>
    ''' The timer disables itself before the layout runs, so each time it is enabled it produces a
    ''' single do_Responsive pass.
    ''' </summary>
    Private Sub TimerSizeChange_Tick(sender As System.Object, e As System.EventArgs) Handles TimerSizeChange.Tick
        On Error Resume Next
        Me.TimerSizeChange.Enabled = False
        do_Responsive()
    End Sub

    ''' <summary>
    ''' Value labels always scale with divisor 2.5. The caption and result labels scale only when
    ''' the form is wider than 1000 px; otherwise they get fixed point sizes. Captions use 10 pt,
    ''' and the result captions use 9 pt against 10 pt for their values.
    ''' </summary>
    Private Sub do_Responsive()
        Me.ChangeLabelSizeFont(lblVal_StartVoltage, 2.5)
        Me.ChangeLabelSizeFont(lblVal_Current, 2.5)
        Me.ChangeLabelSizeFont(lblVal_IstVoltage, 2.5)
        ' Above the threshold, captions use divisor 4 and result values use 2, so values get about
        ' twice the font height of their captions.
        If Me.Width > 1000 Then
            ' Große Schrift
            Me.ChangeLabelSizeFont(lblCapt_IstVoltage, 3)
            Me.ChangeLabelSizeFont(lblCapt_StartVoltage, 3)
            Me.ChangeLabelSizeFont(lblCapt_Current, 3)
            Me.ChangeLabelSizeFont(lblResult_API, 2)
            Me.ChangeLabelSizeFont(lblResult_APIcap, 4)
            Me.ChangeLabelSizeFont(lblResult_AVGC, 2)
            Me.ChangeLabelSizeFont(lblResult_AVGCcap, 4)
            Me.ChangeLabelSizeFont(lblResult_chemSys, 2)
            Me.ChangeLabelSizeFont(lblResult_chemSyscap, 4)
            Me.ChangeLabelSizeFont(lblResult_NennC, 2)
            Me.ChangeLabelSizeFont(lblResult_NennCcap, 4)
            Me.ChangeLabelSizeFont(lblResult_NennU, 2)
            Me.ChangeLabelSizeFont(lblResult_NennUcap, 4)
            Me.ChangeLabelSizeFont(lblResult_NennWh, 2)
            Me.ChangeLabelSizeFont(lblResult_NennWhcap, 4)
            Me.ChangeLabelSizeFont(lblResult_Result, 2)
            Me.ChangeLabelSizeFont(lblResult_Resultcap, 4)
            Me.ChangeLabelSizeFont(lblResult_StartU, 2)
            Me.ChangeLabelSizeFont(lblResult_StartUcap, 4)
        Else
            ' These fonts use the default point unit, not the pixel unit that ChangeLabelSizeFont
            ' applies above.
            lblCapt_IstVoltage.Font = New Font("Microsoft Sans Serif", 10)
            lblCapt_StartVoltage.Font = New Font("Microsoft Sans Serif", 10)
            lblCapt_Current.Font = New Font("Microsoft Sans Serif", 10)
            lblResult_StartUcap.Font = New Font("Microsoft Sans Serif", 9)
            lblResult_StartU.Font = New Font("Microsoft Sans Serif", 10)
            lblResult_Resultcap.Font = New Font("Microsoft Sans Serif", 9)
            lblResult_Result.Font = New Font("Microsoft Sans Serif", 10)
            lblResult_NennWhcap.Font = New Font("Microsoft Sans Serif", 9)
            lblResult_NennWh.Font = New Font("Microsoft Sans Serif", 10)
            lblResult_NennUcap.Font = New Font("Microsoft Sans Serif", 9)
            lblResult_NennU.Font = New Font("Microsoft Sans Serif", 10)
            lblResult_NennCcap.Font = New Font("Microsoft Sans Serif", 9)
            lblResult_NennC.Font = New Font("Microsoft Sans Serif", 10)
            lblResult_chemSyscap.Font = New Font("Microsoft Sans Serif", 9)
            lblResult_chemSys.Font = New Font("Microsoft Sans Serif", 10)
            lblResult_AVGCcap.Font = New Font("Microsoft Sans Serif", 9)
            lblResult_AVGC.Font = New Font("Microsoft Sans Serif", 10)
            lblResult_APIcap.Font = New Font("Microsoft Sans Serif", 9)
            lblResult_API.Font = New Font("Microsoft Sans Serif", 10)

        End If
        ' Margin der Balken anpassen
        Dim leftMargin As Int16
        ' Centres each bar in a third of the panel width. For example, a 900 px panel gives 300
        ' px; a 200 px bar then gets a left margin of (300 − 200) / 2 = 50.
        leftMargin = (CShort(TableLayoutPanel2.Width / 3) - TestBar_Sec.Width) / 2
        ' TestBar_Sec's current margin supplies top, right and bottom for all three bars, so only
        ' the left margin is recalculated.
        Dim MyP = TestBar_Sec.Margin
        TestBar_Sec.Margin = New Padding(leftMargin, MyP.Top, MyP.Right, MyP.Bottom)
        TestBar_Ah.Margin = New Padding(leftMargin, MyP.Top, MyP.Right, MyP.Bottom)
        TestBar_Wh.Margin = New Padding(leftMargin, MyP.Top, MyP.Right, MyP.Bottom)
    End Sub

#End Region

#Region "COLOR SCHEMA"
    ''' <summary>
    ''' The dialog opens in the "Color Schema" folder below the program's start folder. The file
    ''' name is cleared so no earlier choice is pre-filled, and a scheme is loaded only after OK.
    ''' </summary>
    Private Sub lblLoadColor_Click(sender As System.Object, e As System.EventArgs) Handles lblLoadColor.Click
        OpenColorSchema.Filter = "xml|*.xml"
        OpenColorSchema.InitialDirectory = Application.StartupPath & "\Color Schema"
        OpenColorSchema.FileName = ""
        If OpenColorSchema.ShowDialog = Windows.Forms.DialogResult.OK Then
            LoadColorSchema(OpenColorSchema.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Reads every colour from //col/Schema/&lt;element&gt; and converts it with
    ''' ColorTranslator.FromHtml. Each element must be present. A missing node gives Nothing, and
    ''' the InnerText access then throws out of this method. Farbschema stays partly updated, and
    ''' neither SetColorSchema nor the saved path is reached.
    ''' </summary>
    Private Sub LoadColorSchema(Pfad As String)
        Dim myInhalt As String
        Dim Value As String
        Using reader As New StreamReader(Pfad)
            myInhalt = reader.ReadToEnd
        End Using
        Dim doc As New XmlDocument
        ' With no resolver, external DTDs and entities referenced in the file are not fetched
        ' while the XML is parsed.
        doc.XmlResolver = Nothing
        doc.LoadXml(myInhalt)
        Value = doc.SelectSingleNode("//col/Schema/FormBgCol").InnerText
        Farbschema.FormBgCol = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/FormMenueCol").InnerText
        Farbschema.FormMenueCol = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/FormMainCol").InnerText
        ' The element FormMainCol fills FormPanelLeftCol; the element and field names differ on
        ' purpose of the mapping shown here.
        Farbschema.FormPanelLeftCol = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/FormMainPanelCol").InnerText
        Farbschema.FormPanelMainCol = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/FontButtonCol").InnerText
        Farbschema.FontButtonCol = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/ButtonBgColBack").InnerText
        Farbschema.ButtonBgColBack = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/ButtonTextColBack").InnerText
        Farbschema.ButtonTextColBack = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/ButtonBgColNext").InnerText
        Farbschema.ButtonBgColNext = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/ButtonTextColNext").InnerText
        Farbschema.ButtonTextColNext = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/FontCaptionCol").InnerText
        Farbschema.FontCaptionCol = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/IcoColHoch").InnerText
        Farbschema.IcoColHoch = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/IcoColMitte").InnerText
        Farbschema.IcoColMitte = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/IcoColRunter").InnerText
        Farbschema.IcoColRunter = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/FontValueCol").InnerText
        Farbschema.FontValueCol = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/FontCaptionSubCol").InnerText
        Farbschema.FontCaptionSubCol = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/BarActiveCol").InnerText
        Farbschema.BarActiveCol = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/BarInactiveCol").InnerText
        Farbschema.BarInActiveCol = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/txtBoxBgCol").InnerText
        Farbschema.txtBoxBgCol = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/txtBoxFontCol").InnerText
        Farbschema.txtBoxFontCol = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/StatusFontCol").InnerText
        Farbschema.StatusFontCol = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/Sektor1").InnerText
        Farbschema.sektor1Col = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/Sektor2").InnerText
        Farbschema.sektor2Col = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/Sektor3").InnerText
        Farbschema.sektor3Col = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/Sektor4").InnerText
        Farbschema.sektor4Col = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/chartBG").InnerText
        Farbschema.chartBG = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/chartAreaBG").InnerText
        Farbschema.chartAreaBG = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/Series1").InnerText
        Farbschema.series1Col = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/Series1b").InnerText
        Farbschema.series1bCol = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/SeriesAVGU").InnerText
        Farbschema.seriesAVGUCol = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/SeriesWh").InnerText
        ' The Wh, mAh and Ri series colours get alpha 77 of 255, about 30 % opacity. Any alpha
        ' given in the file is replaced.
        Farbschema.seriesWhCol = Color.FromArgb(77, ColorTranslator.FromHtml(Value))
        Value = doc.SelectSingleNode("//col/Schema/Series2").InnerText
        Farbschema.series2Col = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/SeriesMah").InnerText
        Farbschema.seriesMahCol = Color.FromArgb(77, ColorTranslator.FromHtml(Value))
        Value = doc.SelectSingleNode("//col/Schema/SeriesRi").InnerText
        Farbschema.seriesRiCol = Color.FromArgb(77, ColorTranslator.FromHtml(Value))
        Value = doc.SelectSingleNode("//col/Schema/colAxisLine").InnerText
        Farbschema.colAxisLine = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/colTitle").InnerText
        Farbschema.colChartTitelCaptions = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/colValueLabels").InnerText
        Farbschema.colChartValueLabels = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/colMajorGridX").InnerText
        Farbschema.colMajorGridX = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/colMajorGridY").InnerText
        Farbschema.colMajorGridY = ColorTranslator.FromHtml(Value)
        Value = doc.SelectSingleNode("//col/Schema/colMajorGridY2").InnerText
        Farbschema.colMajorGridY2 = ColorTranslator.FromHtml(Value)
        ' CShort throws if the text is not a number, so this element must also exist and hold an
        ' integer.
        Dim AxisLineWidth As Int16 = CShort(doc.SelectSingleNode("//col/Schema/AxisLineWidth").InnerText)
        '--- Schema zuordnen
        SetColorSchema()
        ' Den Pfad der Datei speichern
        SaveSetting(Application.ProductName, "LAST", "COLORS", Pfad)
    End Sub

    ''' <summary>
    ''' Applies the Farbschema colours and localized axis titles to the form, panels, labels, bars
    ''' and chart. Any exception stops the remaining assignments, leaving the controls partly
    ''' recoloured, and is shown in a message box. The cursor is reset to the default on both paths.
    ''' </summary>
    Private Sub SetColorSchema()
        Try
            ' Titles come from getRMValue by resource key. ChartAreas(1) must exist, or the
            ' exception ends the whole method here.
            Chart1.ChartAreas(0).AxisY.Title = getRMValue("String25")
            ' The secondary Y axis of the first chart area gets a title only when boolRi is set.
            If boolRi Then Chart1.ChartAreas(0).AxisY2.Title = getRMValue("String44")
            Chart1.ChartAreas(1).AxisX.Title = getRMValue("UcDisplayPanel3")
            Chart1.ChartAreas(1).AxisY.Title = getRMValue("String27")
            Chart1.ChartAreas(1).AxisY2.Title = getRMValue("String28")
            Me.BackColor = Farbschema.FormBgCol
            Panel8.BackColor = Farbschema.FormMenueCol
            Panel7.BackColor = Farbschema.FormMenueCol
            Panel6.BackColor = Farbschema.FormMenueCol
            Me.ContextMenuStrip1.BackColor = Farbschema.FormMenueCol

            PanelChart.BackColor = Farbschema.FormPanelMainCol
            UcDisplayPanel1.BackColor = Farbschema.FormPanelMainCol
            UcDisplayPanel2.BackColor = Farbschema.FormPanelMainCol
            UcDisplayPanel3.BackColor = Farbschema.FormPanelMainCol
            UcDisplayPanel4.BackColor = Farbschema.FormPanelMainCol
            UcDisplayPanel5.BackColor = Farbschema.FormPanelMainCol
            PanelTop.BackColor = Farbschema.FormPanelMainCol
            PanelTorte.BackColor = Farbschema.FormPanelMainCol
            PanelResult.BackColor = Farbschema.FormPanelMainCol

            '-- Buttons
            lblNew.ForeColor = Farbschema.FontButtonCol
            lblOpen.ForeColor = Farbschema.FontButtonCol
            lblStartStop.ForeColor = Farbschema.FontButtonCol
            lblChangeChart.ForeColor = Farbschema.FontButtonCol
            lblSave.ForeColor = Farbschema.FontButtonCol
            lblPrint.ForeColor = Farbschema.FontButtonCol
            lblSetup.ForeColor = Farbschema.FontButtonCol
            lblLanguange.ForeColor = Farbschema.FontButtonCol
            lblLoadColor.ForeColor = Farbschema.FontButtonCol
            lblLegend.ForeColor = Farbschema.FontButtonCol
            lblEditData.ForeColor = Farbschema.FontButtonCol
            lblChartSeries.ForeColor = Farbschema.FontButtonCol
            lblChangeCurrent.ForeColor = Farbschema.FontButtonCol
            ContextMenuStrip1.ForeColor = Farbschema.FontButtonCol
            lblViewStepProgress.ForeColor = Farbschema.FontButtonCol
            lblCompare.ForeColor = Farbschema.FontButtonCol


            '--- Captions
            lblCapt_Kapazität.ForeColor = Farbschema.FontCaptionCol
            lblCapt_Energie.ForeColor = Farbschema.FontCaptionCol
            lblCapt_Zeit.ForeColor = Farbschema.FontCaptionCol
            lblCapt_StartVoltage.ForeColor = Farbschema.FontCaptionCol
            lblCapt_IstVoltage.ForeColor = Farbschema.FontCaptionCol
            lblCapt_Current.ForeColor = Farbschema.FontCaptionCol
            lblResult_APIcap.ForeColor = Farbschema.FontCaptionCol
            lblResult_AVGCcap.ForeColor = Farbschema.FontCaptionCol
            lblResult_chemSyscap.ForeColor = Farbschema.FontCaptionCol
            lblResult_NennCcap.ForeColor = Farbschema.FontCaptionCol
            lblResult_NennUcap.ForeColor = Farbschema.FontCaptionCol
            lblResult_NennWhcap.ForeColor = Farbschema.FontCaptionCol
            lblResult_Resultcap.ForeColor = Farbschema.FontCaptionCol
            lblResult_StartUcap.ForeColor = Farbschema.FontCaptionCol
            UcDisplayPanel1.CaptionFontColor = Farbschema.FontCaptionCol
            UcDisplayPanel2.CaptionFontColor = Farbschema.FontCaptionCol
            UcDisplayPanel3.CaptionFontColor = Farbschema.FontCaptionCol
            UcDisplayPanel4.CaptionFontColor = Farbschema.FontCaptionCol
            UcDisplayPanel5.CaptionFontColor = Farbschema.FontCaptionCol

            '--- Value Labels
            lblVal_StartVoltage.ForeColor = Farbschema.FontValueCol
            lblVal_IstVoltage.ForeColor = Farbschema.FontValueCol
            lblVal_Current.ForeColor = Farbschema.FontValueCol
            lblResult_API.ForeColor = Farbschema.FontValueCol
            lblResult_AVGC.ForeColor = Farbschema.FontValueCol
            lblResult_chemSys.ForeColor = Farbschema.FontValueCol
            lblResult_NennC.ForeColor = Farbschema.FontValueCol
            lblResult_NennU.ForeColor = Farbschema.FontValueCol
            lblResult_NennWh.ForeColor = Farbschema.FontValueCol
            lblResult_Result.ForeColor = Farbschema.FontValueCol
            lblResult_StartU.ForeColor = Farbschema.FontValueCol
            TestBar_Ah.ValueColor = Farbschema.FontValueCol
            TestBar_Sec.ValueColor = Farbschema.FontValueCol
            TestBar_Wh.ValueColor = Farbschema.FontValueCol
            UcDisplayPanel1.ValueFontColor = Farbschema.FontValueCol
            UcDisplayPanel2.ValueFontColor = Farbschema.FontValueCol
            UcDisplayPanel3.ValueFontColor = Farbschema.FontValueCol
            UcDisplayPanel4.ValueFontColor = Farbschema.FontValueCol
            UcDisplayPanel5.ValueFontColor = Farbschema.FontValueCol

            '--- SubCaptions
            UcDisplayPanel1.InfoFontColor = Farbschema.FontCaptionSubCol
            UcDisplayPanel2.InfoFontColor = Farbschema.FontCaptionSubCol
            UcDisplayPanel3.InfoFontColor = Farbschema.FontCaptionSubCol
            UcDisplayPanel4.InfoFontColor = Farbschema.FontCaptionSubCol
            UcDisplayPanel5.InfoFontColor = Farbschema.FontCaptionSubCol

            '--- Bars
            TestBar_Ah.BalkenColor = Farbschema.BarActiveCol
            TestBar_Sec.BalkenColor = Farbschema.BarActiveCol
            TestBar_Wh.BalkenColor = Farbschema.BarActiveCol
            TestBar_Ah.BalkenBackGroundColor = Farbschema.BarInActiveCol
            TestBar_Sec.BalkenBackGroundColor = Farbschema.BarInActiveCol
            TestBar_Wh.BalkenBackGroundColor = Farbschema.BarInActiveCol

            '--- txtBoxes
            txtSuche.BackColor = Farbschema.txtBoxBgCol
            txtSuche.ForeColor = Farbschema.txtBoxFontCol

            '--- Footer / Status Label
            lblStatus.ForeColor = Farbschema.StatusFontCol
            lblDevicePower.ForeColor = Farbschema.StatusFontCol
            lblDeviceTemp.ForeColor = Farbschema.StatusFontCol
            lblBottom_Lang.ForeColor = Farbschema.StatusFontCol
            lblBottom_CutOfVoltage.ForeColor = Farbschema.StatusFontCol
            '--- Chart Area
            '--- Farben setzen

            Set_ChartColors()

        Catch ex As Exception
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

#End Region

#Region "Change Current"
    ''' <summary>
    ''' Opens the current-change dialog only while a measurement is active and the measured voltage
    ''' is non-zero. Or evaluates both conditions, and either one alone exits.
    ''' </summary>
    Private Sub lblChangeCurrent_Click(sender As System.Object, e As System.EventArgs) Handles lblChangeCurrent.Click
        If clsDat.Mess_Voltage = 0R Or blnMess = False Then
            Exit Sub
        End If
        Dim frmChange As New frmChangeCurrent
        ' The dialog receives this form and the measurement data object itself, not values copied
        ' from it.
        frmChange.frmM = Me
        frmChange.clDat = clsDat ' übergibt die Messdaten
        'Farben setzen
        frmChange.BackColor = Panel6.BackColor
        frmChange.btnSend.BackColor = Me.BackColor
        frmChange.btnSend.ForeColor = UcDisplayPanel1.ValueFontColor
        frmChange.lblSollA.ForeColor = lblChangeCurrent.ForeColor
        frmChange.lblMaxC.ForeColor = lblChangeCurrent.ForeColor
        frmChange.lblMinC.ForeColor = lblChangeCurrent.ForeColor
        frmChange.Label1.ForeColor = lblChangeCurrent.ForeColor
        frmChange.Label2.ForeColor = lblChangeCurrent.ForeColor
        frmChange.Label4.ForeColor = lblChangeCurrent.ForeColor
        frmChange.lblPower.ForeColor = lblChangeCurrent.ForeColor
        frmChange.lblRemainTime.ForeColor = lblChangeCurrent.ForeColor
        ' The slider works in mA: the minimum of 100 is 0.1 A, and a Discharge_MaxCurrent of 5.0 A
        ' gives a maximum of 5000.
        frmChange.TrackBar1.Minimum = 100
        frmChange.TrackBar1.Maximum = Int(clsDat.Discharge_MaxCurrent * 1000)
        frmChange.lblMaxC.Text = FormatNumber(clsDat.Discharge_MaxCurrent, 2) & " A"
        ' TrackBar.Value throws outside Minimum..Maximum, so a measured current below 0.1 A or
        ' above Discharge_MaxCurrent starts the slider at that end. Int floors the value, so
        ' 1.2345 A becomes 1234 mA.
        frmChange.TrackBar1.Value = Math.Min(Math.Max(Int(clsDat.Mess_Current * 1000), frmChange.TrackBar1.Minimum), frmChange.TrackBar1.Maximum) 'von A auf mA konvertieren
        ' Shows the starting slider value in mA, as a number without a unit.
        frmChange.lblSollA.Text = frmChange.TrackBar1.Value
        ' ShowDialog blocks until the dialog closes, so disposing it afterwards is the end of its
        ' use.
        frmChange.ShowDialog()
        frmChange.Dispose()
    End Sub
#End Region

#Region "TESTSTOP"

    ''' <summary>
    ''' Asks for confirmation, with the current ActionStatus in the title. On Yes it sets
    ''' ActionStatus to 6 before sending the fixed stop command through Open_ComPortDischarge. A No
    ''' answer leaves both the status and the device untouched.
    ''' </summary>
    Private Sub lblStartStop_Click(sender As System.Object, e As System.EventArgs) Handles lblStartStop.Click
        Dim SbStopp As DialogResult = MessageBox.Show(getRMValue("String29"), getRMValue("String30") & " (" & ActionStatus & ")", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If SbStopp = DialogResult.Yes Then
            ActionStatus = 6
            Open_ComPortDischarge("M@10000000~")
        End If
    End Sub

#End Region


End Class
