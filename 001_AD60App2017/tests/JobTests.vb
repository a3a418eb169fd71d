Imports System.Reflection
Imports System.Windows.Forms.DataVisualization.Charting

' Jobs J7, J8, J15 to J18, J19, J20 (report page), J21, J22, J26, J27, J28 through the handlers the program
' wires to them; the settings a test touches get their earlier values back when it ends.
Public Class JobTests
    Inherits DeviceRig

    ''' <summary>
    ''' App is the program assembly's product name; every GetSetting, SaveSetting and DeleteSetting
    ''' call here passes it, so the tests touch the settings stored under the program's name and not
    ''' the test assembly's.
    ''' </summary>
    Private ReadOnly App As String = GetType(frmMain).Assembly.GetCustomAttribute(Of AssemblyProductAttribute)().Product
    ''' <summary>
    ''' Each entry is {section, key, value before the test}, added in call order; Dispose walks the
    ''' list from the end, so a key kept twice ends at the value recorded first.
    ''' </summary>
    Private ReadOnly kept As New List(Of String())

    Private Sub Keep(section As String, ParamArray keys As String())
        For Each k In keys
            ' vbNullChar is the default for a missing key, so a key that did not exist is recorded
            ' as vbNullChar, which Dispose reads as "delete it" and not as a value to write back.
            kept.Add({section, k, GetSetting(App, section, k, vbNullChar)})
        Next
    End Sub

    ' Sets key, value, key, value ... of section for this test.
    Private Sub Setting(section As String, ParamArray pairs As String())
        ' pairs must have an even length: with an odd count the last key is still kept, but
        ' pairs(i + 1) is out of range.
        For i As Integer = 0 To pairs.Length - 1 Step 2
            ' The old value is kept before SaveSetting overwrites it; in the other order Dispose
            ' would only restore the test's own value.
            Keep(section, pairs(i))
            SaveSetting(App, section, pairs(i), pairs(i + 1))
        Next
    End Sub

    Private Sub KeepFormPositions(form As String)
        ' Builds the five keys of one form under FormPositions, for example "frmSetup_Top",
        ' "frmSetup_Left", "frmSetup_Height", "frmSetup_Width" and "frmSetup_WindowState".
        Keep("FormPositions", {"_Top", "_Left", "_Height", "_Width", "_WindowState"}.Select(Function(s) form & s).ToArray())
    End Sub

    Private Function Opened(Of T As Form)() As T
        ' Last returns the most recently opened form of type T, which is the one the preceding
        ' click opened; with no such form open, Last throws.
        Return Application.OpenForms.OfType(Of T)().Last()
    End Function

    Public Overrides Sub Dispose()
        MyBase.Dispose()
        ' Backwards, so when one key was kept twice, for example A then B, B is written first and
        ' A last, leaving the value from before the test.
        For i As Integer = kept.Count - 1 To 0 Step -1
            If kept(i)(2) = vbNullChar Then
                ' DeleteSetting throws for a key or section that is absent, so the empty Catch
                ' covers a key that the test never actually wrote.
                Try : DeleteSetting(App, kept(i)(0), kept(i)(1)) : Catch : End Try
            Else
                SaveSetting(App, kept(i)(0), kept(i)(1), kept(i)(2))
            End If
        Next
    End Sub

    <Fact>
    Public Sub J7_OptionalInformation_RemembersHistory_RequiresFieldsWhenSetUp()
        Setting("CBO", "txtAkku", "", "txtAkkuNo", "", "txtHersteller", "", "txtInfo", "", "txtKunde", "", "txtProjekt", "", "txtReferenz", "", "txtTester", "")
        Setting("TXT", "Remember", "1")
        ' With required fields on, the first Next, which has only txtAkku filled in, is refused.
        Setting("SETUP", "Pflichtfelder", "True")
        Dim seen As New List(Of String)
        AnswerMessage(DialogResult.OK, seen)
        Dim f As frmNew = Wizard(NewMain())
        f.Show()
        f.Load_Step3b()
        Dim s As ucStep3b = f.ucS3b
        Assert.True(s.chkRemember.Checked)
        s.txtAkku.Text = "Pack A"
        s.btnNext.PerformClick()
        ' the complaint number is missing: a message, and the step stays
        Assert.Single(seen)
        ' ucS4 still being Nothing shows that step 4 was never created, so the refused Next did
        ' not advance.
        Assert.Null(f.ucS4)
        s.txtProjekt.Text = "C1" : s.txtAkkuNo.Text = "I1" : s.txtInfo.Text = "L1 "
        s.btnNext.PerformClick()
        Assert.Same(f.ucS4, f.Panel1.Controls(0))
        ' txtAkku goes to Opt_AkkuName, txtAkkuNo to Opt_ArtNr, txtInfo to Opt_Infos and
        ' txtProjekt to Opt_Projekt.
        Assert.Equal({"Pack A", "I1", "L1", "C1"}, {f.frmM.clsDat.Opt_AkkuName, f.frmM.clsDat.Opt_ArtNr, f.frmM.clsDat.Opt_Infos, f.frmM.clsDat.Opt_Projekt})
        ' the next wizard offers the remembered entries
        Dim g As frmNew = Wizard(f.frmM)
        g.Show()
        g.Load_Step3b()
        Assert.Equal({"Pack A"}, g.ucS3b.txtAkku.Items.Cast(Of String)())
        Assert.Equal({"C1"}, g.ucS3b.txtProjekt.Items.Cast(Of String)())
    End Sub

    <Fact>
    Public Sub J8_Summary_RiCurrentClampedToDevice_StartInNewWindow()
        Setting("SETUP", "Ri", "0")
        Dim m As frmMain = Prepared(Device("sum"))
        Dim f As frmNew = Wizard(m)
        f.Show()
        f.Load_Step4()
        Dim s As ucStep4 = f.ucS4
        Assert.Equal("1 A", s.lblCurrent.Text)
        Click(s.lblRiCurrent)
        Assert.True(s.PanelRi.Visible)
        s.txtRi.Text = "25.000"
        Click(s.lblReturn)
        ' the device gives 10 A at most
        Assert.Equal("10000 mA", s.lblRiCurrent.Text)
        ' Mess_RiCurrent holds milliamperes as a Short, so the clamped 10 A is stored as 10000S.
        Assert.Equal(10000S, m.clsDat.Mess_RiCurrent)
        Assert.False(s.PanelRi.Visible)
        ' The open main windows are listed before Next, so that Except afterwards leaves only the
        ' window that Start in a new window opened.
        Dim before = Application.OpenForms.OfType(Of frmMain)().ToList()
        s.chkNewWindow.Checked = True
        s.btnNext.PerformClick()
        Dim added = Application.OpenForms.OfType(Of frmMain)().Except(before).ToList()
        ' The new windows are disposed before the asserts, so a failing Assert.Single does not
        ' leave them open for later tests.
        added.ForEach(Sub(x) x.Dispose())
        Assert.Single(added)
        Assert.Equal(2S, m.ActionStatus)
        Assert.True(f.IsDisposed)
    End Sub

    Private Sub Run(f As frmMain, method As String, ParamArray args As Object())
        ' The name must match exactly one non-public instance method of frmMain, and args must fit
        ' its parameters; otherwise GetMethod returns Nothing or throws, and the test fails there.
        GetType(frmMain).GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, args)
    End Sub

    Private Function Curve(s As Series) As Double()
        ' Only the first Y value of each point is taken, which is the value the chart plots.
        Return s.Points.Select(Function(p) p.YValues(0)).ToArray()
    End Function

    ' A run of the stand-in saved (J15) and opened as Open does (J16), its optional data edited
    ' with the Edit label and saved again (J17), and exported to both CSV formats (J18) after the
    ' run and after each open.
    <Fact>
    Public Sub J15_J18_SavedRun_OpensWithRi_EditedSavedAgain_Exported()
        ' No required fields and no history, so the edit step's Next later goes through with only
        ' the name and tester filled in.
        Setting("SETUP", "Pflichtfelder", "False")
        Setting("TXT", "Remember", "0")
        Dim m As frmMain = Prepared(Device("saved", "--capacity", "3"))
        ' at 3 A the Ri, the voltage drop over the current, has decimals
        m.clsDat.Discharge_Current = 3 : m.clsDat.Discharge_Time = 3600
        m.clsDat.Opt_AkkuName = "cell A" : m.clsDat.Opt_Tester = "T1" : m.clsDat.ID_GUID = Guid.NewGuid().ToString()
        ' what New and step 3 keep of a constant run
        m.clsDat.ID_Lang = "en-US" : m.clsDat.Prog_String = "3"
        m.Start_Messung()
        Assert.True(Pump(Function() m.ActionStatus = 3, 30000), "the run did not end")
        ' Field 0 of each logged row is the current in mA, field 1 the voltage and field 7 the Ri.
        Dim readings As String() = IO.File.ReadAllLines("Temp_saved-000001.txt")
        ' Ri logged with decimals
        Assert.Contains(readings, Function(r) r.Split(";"c)(7).Contains("."))
        Dim exported = Sub(w As frmMain)
                           For Each export In {"Save2CSV", "Save2CSVopenFormat"}
                               Run(w, export, IO.Path.Combine(dir, "run.csv"))
                               ' Skip(1) drops the header; a count equal to the number of
                               ' readings, both distinct and in total, means one row per reading
                               ' with no repeats.
                               Dim rows = IO.File.ReadAllLines(IO.Path.Combine(dir, "run.csv")).Skip(1)
                               Assert.Equal(readings.Length, rows.Distinct().Count())
                               Assert.Equal(readings.Length, rows.Count())
                           Next
                           ' the open format: a reading's volts and amperes under Voltage and Current
                           Dim first As String() = readings(0).Split(";"c)
                           ' Columns 4 and 5 of the first data row are compared: a logged row of
                           ' "3000;12.3;..." must export as 12.3 and 3, the current divided by
                           ' 1000.
                           Assert.Equal({first(1), CStr(first(0) / 1000)}, IO.File.ReadAllLines(IO.Path.Combine(dir, "run.csv"))(1).Split(";"c).Skip(4).Take(2))
                       End Sub
        exported(m)
        ' openAs loads a saved file into a fresh main window through Open_XML, the way Open does.
        Dim openAs = Function(file As String) As frmMain
                         Dim g As frmMain = NewMain()
                         Run(g, "Open_XML", file, False)
                         Return g
                     End Function
        Run(m, "Save_Messung", IO.Path.Combine(dir, "run1.ad60"))
        Dim g1 As frmMain = openAs(IO.Path.Combine(dir, "run1.ad60"))
        Assert.True(g1.PanelResult.Visible)
        ' Only as many points as the original series holds are compared, so any points the opened
        ' chart has beyond those do not fail it.
        Assert.Equal(Curve(m.SeriesRi), Curve(g1.SeriesRi).Take(m.SeriesRi.Points.Count))
        Assert.Equal(Curve(m.Series2), Curve(g1.Series2).Take(m.Series2.Points.Count))
        ' Series1 of the opened run must repeat the logged voltage of each reading, in order.
        Assert.Equal(readings.Select(Function(r) CDbl(r.Split(";"c)(1))), Curve(g1.Series1).Take(readings.Length))
        exported(g1)

        Click(g1.lblEditData)
        ' The Edit label opens the wizard at step 3b, prefilled from the opened run's data.
        Dim f As frmNew = Opened(Of frmNew)()
        Dim s As ucStep3b = f.ucS3b
        Assert.Equal({"cell A", "T1"}, {s.txtAkku.Text, s.txtTester.Text})
        Assert.False(s.btnBack.Visible)
        s.txtTester.Text = " T2 "
        s.btnNext.PerformClick()
        Assert.True(f.IsDisposed)
        Run(g1, "Save_Messung", IO.Path.Combine(dir, "run2.ad60"))
        Dim g2 As frmMain = openAs(IO.Path.Combine(dir, "run2.ad60"))
        Assert.Equal({"cell A", "T2"}, {g2.clsDat.Opt_AkkuName, g2.clsDat.Opt_Tester})
        Assert.Equal({"en-US", "3"}, {g2.clsDat.ID_Lang, g2.clsDat.Prog_String})
        Assert.Equal(g1.clsDat.Mess_Capacity, g2.clsDat.Mess_Capacity)
        ' Both windows were loaded from files, so every point of the three curves is compared and
        ' not just a prefix.
        For Each c In {Function(g As frmMain) g.Series1, Function(g As frmMain) g.Series2, Function(g As frmMain) g.SeriesRi}
            Assert.Equal(Curve(c(g1)), Curve(c(g2)))
        Next
        exported(g2)
    End Sub

    <Fact>
    Public Sub J19_ChartControls_LegendLineTypeSectorChartSeriesDialog()
        Keep("LAST", "Chart2")
        Call New ChartTests().InEnglish(AddressOf ChartControls)
    End Sub

    Private Sub ChartControls(m As frmMain, file As String)
        m.Show()
        Dim legend As Legend = m.Chart1.Legends("Legend1")
        ' The legend's starting state is recorded, so the test holds whether the legend starts
        ' shown or hidden: the label toggles it and a click on the chart toggles it back.
        Dim was As Boolean = legend.Enabled
        Click(m.lblLegend)
        Assert.NotEqual(was, legend.Enabled)
        Click(m.Chart1)
        Assert.Equal(was, legend.Enabled)
        m.SplineToolStripMenuItem.PerformClick()
        Assert.Equal(SeriesChartType.StepLine, m.Series1.ChartType)
        m.LineToolStripMenuItem.PerformClick()
        Assert.Equal(SeriesChartType.Line, m.Series1.ChartType)

        ' Chart2 is found by name among PanelChart's controls.
        Dim pie As Chart = m.PanelChart.Controls("Chart2")
        Click(m.lblChangeChart)
        Assert.True(pie.Visible And Not m.Chart1.Visible)
        ' from style 4 the label cycles pie, exploded pie, two doughnuts
        pie.Tag = 4
        Dim styles As New List(Of String)
        For i = 1 To 4
            Click(m.lblChartSeries)
            ' Each entry pairs the chart type with the Exploded property of the first point,
            ' giving for example "Pie true".
            styles.Add(pie.Series(0).ChartType.ToString() & " " & pie.Series(0).Points(0)("Exploded"))
        Next
        Assert.Equal({"Pie false", "Pie true", "Doughnut true", "Doughnut false"}, styles)
        ' Four clicks go once round the cycle, so the saved style is 4 again.
        Assert.Equal("4", GetSetting(App, "LAST", "Chart2"))
        Click(m.lblChangeChart)
        Assert.True(m.Chart1.Visible And Not pie.Visible)

        ' With Chart1 shown again, the same label opens the series dialog instead of changing the
        ' pie style.
        Click(m.lblChartSeries)
        Using c As frmChartSeries = Opened(Of frmChartSeries)()
            Assert.True(c.TopMost)
            ' Unchecking CheckBox6 hides Series2 only; Series1 stays enabled.
            c.CheckBox6.Checked = False
            Assert.False(m.Series2.Enabled)
            Assert.True(m.Series1.Enabled)
        End Using
    End Sub

    ' J20: the report page, drawn by the page handler the print job adds to its document.
    <Fact>
    Public Sub J20_ReportPage_DrawsResultsVerdictAndOptionalData()
        Setting("LOGO", "RadioStatus", "3")
        Call New ChartTests().InEnglish(AddressOf ReportPage)
    End Sub

    Private Sub ReportPage(m As frmMain, file As String)
        ' page draws one report page onto a white 1150 × 800 bitmap by calling pd_PrintPage
        ' directly, with no sender, the bitmap's rectangle as both margins and page bounds, and no
        ' page settings.
        Dim page = Function(energyPercent As Short) As Bitmap
                       m.clsDat.Mess_EnergyPrz = energyPercent
                       Dim b As New Bitmap(1150, 800), area As New Rectangle(0, 0, 1150, 800)
                       Using g As Graphics = Graphics.FromImage(b)
                           g.Clear(Color.White)
                           GetType(frmMain).GetMethod("pd_PrintPage", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(m, {Nothing, New Printing.PrintPageEventArgs(g, area, area, Nothing)})
                       End Using
                       Return b
                   End Function
        ' ink turns each pixel of r, row by row, into "#" for dark (brightness below 0.5) or "."
        ' otherwise; a 150 × 20 area gives a 3000-character string, so two equal strings mean the
        ' same dark pattern.
        Dim ink = Function(b As Bitmap, r As Rectangle) String.Concat(From y In Enumerable.Range(r.Y, r.Height) From x In Enumerable.Range(r.X, r.Width)
                                                                      Select If(b.GetPixel(x, y).GetBrightness() < 0.5, "#", "."))
        ' The two pages differ only in the energy percentage, 95 and 40.
        Dim good As Bitmap = page(95), poor As Bitmap = page(40)
        ' These are fixed pixel regions of the drawn page; they must move if the page layout
        ' moves.
        Dim verdictText As New Rectangle(5, 47, 150, 20), glyph As New Rectangle(5, 70, 150, 50)
        Dim ratings As New Rectangle(265, 68, 100, 80), optionalData As New Rectangle(905, 50, 200, 90)
        For Each r In {verdictText, glyph, ratings, optionalData}
            Assert.Contains("#", ink(good, r))
        Next
        ' The verdict text and its glyph must change with the energy percentage, while the ratings
        ' area stays identical, pixel for pixel.
        Assert.NotEqual(ink(good, verdictText), ink(poor, verdictText))
        Assert.NotEqual(ink(good, glyph), ink(poor, glyph))
        Assert.Equal(ink(good, ratings), ink(poor, ratings))
    End Sub

    ' J21: two runs overlaid on the opened one, the same run again rejected, then each curve
    ' removed with Delete on its row.
    <Fact>
    Public Sub J21_Compare_CurvesOverlaid_DuplicateRejected_DeleteRemovesEachCurve()
        ' The compare window's position keys are kept so that what the window stores is undone
        ' afterwards.
        KeepFormPositions("frmCompare")
        Call New ChartTests().InEnglish(AddressOf Compare)
    End Sub

    Private Sub Compare(m As frmMain, file As String)
        ' Two run files named by their ids; both are deleted at the end of the test.
        Dim a As String = ChartTests.WriteAd60("run-a"), b As String = ChartTests.WriteAd60("run-b")
        ' The chart's series count before the overlays, against which each addition and removal is
        ' measured.
        Dim curves As Integer = m.Chart1.Series.Count
        Run(m, "Load_Compare_battery", a, False)
        Run(m, "Load_Compare_battery", b, False)
        Dim seen As New List(Of String)
        AnswerMessage(DialogResult.OK, seen)
        ' Loading run-b a second time is refused with a single message, and the series count stays
        ' at curves + 2.
        Run(m, "Load_Compare_battery", b, False)
        Assert.Single(seen)
        Dim w As frmCompare = Opened(Of frmCompare)()
        Assert.Equal({"1", "run-a", "run-b"}, w.ListView1.Items.Cast(Of ListViewItem)().Select(Function(i) i.Text))
        Assert.Equal(curves + 2, m.Chart1.Series.Count)
        ' each delete asks once; a third message would be an error
        Dim asked As New List(Of String)
        AnswerMessage(DialogResult.Yes, asked, 3)
        For Each id In {"run-a", "run-b"}
            w.ListView1.Items.Cast(Of ListViewItem)().First(Function(i) i.Text = id).Selected = True
            ' OnKeyUp is raised directly with Delete; the row selected just before decides which
            ' curve goes.
            GetType(Control).GetMethod("OnKeyUp", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(w.ListView1, {New KeyEventArgs(Keys.Delete)})
            Assert.DoesNotContain(id, m.Chart1.Series.Select(Function(c) c.Name))
        Next
        Assert.Equal(curves, m.Chart1.Series.Count)
        Assert.Equal(2, asked.Count)
        ' Deleting the last compared curve closes the compare window.
        Assert.True(w.IsDisposed)
        IO.File.Delete(a)
        IO.File.Delete(b)
    End Sub

    <Fact>
    Public Sub J22_Setup_EachSettingKeptAfterCloseAndReopen()
        KeepFormPositions("frmSetup")
        ' Each setting starts at the opposite of what the test sets, for example MaxValues 600
        ' against 1200, so every value read after reopening proves that it was saved.
        Setting("SETUP", "MaxValues", "600", "MinorGrid", "False", "chkGenerateSaveName", "True", "chkViewRiChart", "False", "Pflichtfelder", "False", "cboArchiving", "0")
        Setting("ARCHIVE", "Pfad", "/tmp/archive")
        Setting("LOGO", "RadioStatus", "0", "Adress", "")
        Dim points As Short = MaxChartPoints
        Dim m As frmMain = NewMain()
        Dim s As New frmSetup With {.f = m}
        s.Show()
        s.numChartPoints.Value = 1200
        s.chkGenerateSaveName.Checked = False
        s.chkViewRiChart.Checked = True
        s.chkPflichtflder.Checked = True
        s.cboArchiving.SelectedIndex = 1
        s.rdbAdress.Checked = True
        ' the address is saved when its box is left, the grid only when the user changes it
        Dim focus = Sub(c As Control)
                        ' The tab holding the control is selected first and DoEvents processes the
                        ' switch, because Focus returns False for a control on a hidden tab page.
                        s.TabControl1.SelectedTab = s.TabControl1.TabPages.Cast(Of TabPage).First(Function(t) t.Contains(c))
                        Application.DoEvents()
                        Assert.True(c.Focus())
                    End Sub
        focus(s.txtAdress)
        s.txtAdress.Text = "Firm"
        ' Moving the focus to the grid box is what leaves the address box; the grid box is checked
        ' only after it has the focus.
        focus(s.chkMinorGrid)
        s.chkMinorGrid.Checked = True
        s.Close()
        ' Closing the dialog puts the chosen 1200 points into MaxChartPoints at once, not only
        ' into the settings.
        Assert.Equal(1200S, MaxChartPoints)
        MaxChartPoints = points

        ' A new dialog on the same main window has nothing to go on but the stored settings.
        s = New frmSetup With {.f = m}
        s.Show()
        Assert.Equal(1200D, s.numChartPoints.Value)
        Assert.Equal({True, False, True, True}, {s.chkMinorGrid.Checked, s.chkGenerateSaveName.Checked, s.chkViewRiChart.Checked, s.chkPflichtflder.Checked})
        Assert.Equal(1, s.cboArchiving.SelectedIndex)
        Assert.Equal("/tmp/archive", s.txtFilePath.Text)
        Assert.True(s.rdbAdress.Checked)
        Assert.Equal("Firm", s.txtAdress.Text)
        s.Dispose()
    End Sub

    <Fact>
    Public Sub J26_WindowSizeKept_MainWindowFontsFollowItsWidth()
        KeepFormPositions("frmChangeCurrent")
        Dim c As New frmChangeCurrent
        c.Show()
        ' The window is resized by code, then closed, so the second instance can only get 520 ×
        ' 410 from what the first one saved.
        c.Size = New Size(520, 410)
        c.Close()
        c = New frmChangeCurrent
        c.Show()
        Assert.Equal(New Size(520, 410), c.Size)
        c.Dispose()

        KeepFormPositions("frmMain")
        Dim m As frmMain = NewMain()
        m.Width = 900
        ' At a width of 900 the caption font is 10 point; the test waits up to 3000 for it.
        Assert.True(Pump(Function() m.lblCapt_Current.Font.Unit = GraphicsUnit.Point AndAlso m.lblCapt_Current.Font.Size = 10, 3000), "small window")
        m.Width = 1300
        ' At a width of 1300 the font is switched to a pixel size.
        Assert.True(Pump(Function() m.lblCapt_Current.Font.Unit = GraphicsUnit.Pixel, 3000), "wide window")
        ' The pixel size is about a third of the label's height: a label 60 high gives 20,
        ' compared to zero decimals.
        Assert.Equal(Math.Round(m.lblCapt_Current.Height / 3), m.lblCapt_Current.Font.Size, 0)
    End Sub

    <Fact>
    Public Sub J27_StepProgressWindow_CloseReopenByLabelOnTopMinimise()
        Dim m As frmMain = NewMain()
        m.clsDat.ArrListStufen = New ArrayList From {New arrProgrammAblauf(2, 11, 1000, 2, 1)}
        m.Show_StepProgressWindow(1)
        Using p As frmStepProgress = Opened(Of frmStepProgress)()
            Assert.Equal(185, p.Height)
            Click(p.lblClose)
            ' Close only hides the window, so the same instance p is shown again by the main
            ' window's label.
            Assert.False(p.Visible)
            Click(m.lblViewStepProgress)
            Assert.True(p.Visible)
            ' The check box is flipped from whatever state it has, so TopMost is tested in either
            ' direction.
            p.chkOnTop.Checked = Not p.chkOnTop.Checked
            Assert.Equal(p.chkOnTop.Checked, p.TopMost)
            Click(p.lblMinMaxiMize)
            Click(p.lblMinMaxiMize)
            Assert.Equal(450, p.Height)
        End Using
    End Sub

    <Fact>
    Public Sub J28_LogoClick_OpensSetupOnTheLogoTab()
        Dim m As frmMain = NewMain()
        Click(m.picLogo)
        Using s As frmSetup = Opened(Of frmSetup)()
            Assert.Same(m, s.f)
            Assert.True(s.Visible)
            ' Tab index 2 is the page that DialogTests expects to be titled "Report / logo".
            Assert.Equal(2, s.TabControl1.SelectedIndex)
        End Using
    End Sub
End Class
