Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim ChartArea4 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend3 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series2 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Dim DataPoint1 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(0.0R, 65.62R)
        Dim DataPoint2 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(0.0R, 75.54R)
        Dim DataPoint3 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(0.0R, 60.45R)
        Dim DataPoint4 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(0.0R, 55.73R)
        Dim DataPoint5 As System.Windows.Forms.DataVisualization.Charting.DataPoint = New System.Windows.Forms.DataVisualization.Charting.DataPoint(0.0R, 70.42R)
        Dim Title1 As System.Windows.Forms.DataVisualization.Charting.Title = New System.Windows.Forms.DataVisualization.Charting.Title()
        Dim ChartArea2 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim ChartArea1 As System.Windows.Forms.DataVisualization.Charting.ChartArea = New System.Windows.Forms.DataVisualization.Charting.ChartArea()
        Dim Legend1 As System.Windows.Forms.DataVisualization.Charting.Legend = New System.Windows.Forms.DataVisualization.Charting.Legend()
        Dim Series1 As System.Windows.Forms.DataVisualization.Charting.Series = New System.Windows.Forms.DataVisualization.Charting.Series()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.lblDebug = New System.Windows.Forms.Label()
        Me.lblPrintControl = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.lblLegend = New System.Windows.Forms.Label()
        Me.lblEditData = New System.Windows.Forms.Label()
        Me.txtSuche = New System.Windows.Forms.TextBox()
        Me.lblLoadColor = New System.Windows.Forms.Label()
        Me.lblLanguange = New System.Windows.Forms.Label()
        Me.lblSetup = New System.Windows.Forms.Label()
        Me.lblPrint = New System.Windows.Forms.Label()
        Me.lblSave = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.lblCompare = New System.Windows.Forms.Label()
        Me.lblViewStepProgress = New System.Windows.Forms.Label()
        Me.lblChartSeries = New System.Windows.Forms.Label()
        Me.lblChangeCurrent = New System.Windows.Forms.Label()
        Me.lblChangeChart = New System.Windows.Forms.Label()
        Me.lblStartStop = New System.Windows.Forms.Label()
        Me.lblOpen = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ImNeuenFensterÖffnenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.lblNew = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.UcDisplayPanel5 = New TelsaTro.ucDisplayPanel()
        Me.UcDisplayPanel4 = New TelsaTro.ucDisplayPanel()
        Me.UcDisplayPanel3 = New TelsaTro.ucDisplayPanel()
        Me.UcDisplayPanel2 = New TelsaTro.ucDisplayPanel()
        Me.UcDisplayPanel1 = New TelsaTro.ucDisplayPanel()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel3 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblVal_IstVoltage = New System.Windows.Forms.Label()
        Me.lblVal_Current = New System.Windows.Forms.Label()
        Me.lblVal_StartVoltage = New System.Windows.Forms.Label()
        Me.lblCapt_StartVoltage = New System.Windows.Forms.Label()
        Me.lblCapt_IstVoltage = New System.Windows.Forms.Label()
        Me.lblCapt_Current = New System.Windows.Forms.Label()
        Me.PanelTorte = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblCapt_Zeit = New System.Windows.Forms.Label()
        Me.lblCapt_Energie = New System.Windows.Forms.Label()
        Me.TestBar_Ah = New TelsaTro.TestBar()
        Me.TestBar_Wh = New TelsaTro.TestBar()
        Me.lblCapt_Kapazität = New System.Windows.Forms.Label()
        Me.TestBar_Sec = New TelsaTro.TestBar()
        Me.PanelChart = New System.Windows.Forms.Panel()
        Me.picLogo = New System.Windows.Forms.PictureBox()
        Me.PanelResult = New System.Windows.Forms.Panel()
        Me.TableLayoutPanel4 = New System.Windows.Forms.TableLayoutPanel()
        Me.lblResult_NennUcap = New System.Windows.Forms.Label()
        Me.lblResult_NennCcap = New System.Windows.Forms.Label()
        Me.lblResult_NennWhcap = New System.Windows.Forms.Label()
        Me.lblResult_chemSyscap = New System.Windows.Forms.Label()
        Me.lblResult_NennU = New System.Windows.Forms.Label()
        Me.lblResult_NennC = New System.Windows.Forms.Label()
        Me.lblResult_NennWh = New System.Windows.Forms.Label()
        Me.lblResult_chemSys = New System.Windows.Forms.Label()
        Me.lblResult_Resultcap = New System.Windows.Forms.Label()
        Me.lblResult_APIcap = New System.Windows.Forms.Label()
        Me.lblResult_StartUcap = New System.Windows.Forms.Label()
        Me.lblResult_AVGCcap = New System.Windows.Forms.Label()
        Me.lblResult_Result = New System.Windows.Forms.Label()
        Me.lblResult_API = New System.Windows.Forms.Label()
        Me.lblResult_StartU = New System.Windows.Forms.Label()
        Me.lblResult_AVGC = New System.Windows.Forms.Label()
        Me.Chart2 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.Chart1 = New System.Windows.Forms.DataVisualization.Charting.Chart()
        Me.ContextMenuStrip2 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ExportToCSVOpenFormatToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportToCSVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ChartTypeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FastlineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SplineToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PanelStatusBar = New System.Windows.Forms.Panel()
        Me.lblAkkuTemp = New System.Windows.Forms.Label()
        Me.lblBottom_Lang = New System.Windows.Forms.Label()
        Me.lblBottom_CutOfVoltage = New System.Windows.Forms.Label()
        Me.lblDeviceTemp = New System.Windows.Forms.Label()
        Me.lblDevicePower = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.TimerSizeChange = New System.Windows.Forms.Timer(Me.components)
        Me.OpenColorSchema = New System.Windows.Forms.OpenFileDialog()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.TimerAlive = New System.Windows.Forms.Timer(Me.components)
        Me.TimerDischargeTime = New System.Windows.Forms.Timer(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.PrintDialog1 = New System.Windows.Forms.PrintDialog()
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PageSetupDialog1 = New System.Windows.Forms.PageSetupDialog()
        Me.TimerRampe = New System.Windows.Forms.Timer(Me.components)
        Me.TimerEOF = New System.Windows.Forms.Timer(Me.components)
        Me.Panel8.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        Me.TableLayoutPanel3.SuspendLayout()
        Me.PanelTorte.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
        Me.PanelChart.SuspendLayout()
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelResult.SuspendLayout()
        Me.TableLayoutPanel4.SuspendLayout()
        CType(Me.Chart2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip2.SuspendLayout()
        Me.PanelStatusBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel8
        '
        resources.ApplyResources(Me.Panel8, "Panel8")
        Me.Panel8.BackColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.Panel8.Controls.Add(Me.lblDebug)
        Me.Panel8.Controls.Add(Me.lblPrintControl)
        Me.Panel8.Controls.Add(Me.ComboBox1)
        Me.Panel8.Controls.Add(Me.lblLegend)
        Me.Panel8.Controls.Add(Me.lblEditData)
        Me.Panel8.Controls.Add(Me.txtSuche)
        Me.Panel8.Controls.Add(Me.lblLoadColor)
        Me.Panel8.Controls.Add(Me.lblLanguange)
        Me.Panel8.Controls.Add(Me.lblSetup)
        Me.Panel8.Controls.Add(Me.lblPrint)
        Me.Panel8.Controls.Add(Me.lblSave)
        Me.Panel8.Name = "Panel8"
        '
        'lblDebug
        '
        Me.lblDebug.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lblDebug, "lblDebug")
        Me.lblDebug.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblDebug.Name = "lblDebug"
        Me.ToolTip1.SetToolTip(Me.lblDebug, resources.GetString("lblDebug.ToolTip"))
        '
        'lblPrintControl
        '
        Me.lblPrintControl.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lblPrintControl, "lblPrintControl")
        Me.lblPrintControl.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblPrintControl.Name = "lblPrintControl"
        Me.ToolTip1.SetToolTip(Me.lblPrintControl, resources.GetString("lblPrintControl.ToolTip"))
        '
        'ComboBox1
        '
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.ComboBox1, "ComboBox1")
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Items.AddRange(New Object() {resources.GetString("ComboBox1.Items"), resources.GetString("ComboBox1.Items1")})
        Me.ComboBox1.Name = "ComboBox1"
        '
        'lblLegend
        '
        Me.lblLegend.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lblLegend, "lblLegend")
        Me.lblLegend.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblLegend.Name = "lblLegend"
        Me.ToolTip1.SetToolTip(Me.lblLegend, resources.GetString("lblLegend.ToolTip"))
        '
        'lblEditData
        '
        Me.lblEditData.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lblEditData, "lblEditData")
        Me.lblEditData.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblEditData.Name = "lblEditData"
        Me.ToolTip1.SetToolTip(Me.lblEditData, resources.GetString("lblEditData.ToolTip"))
        '
        'txtSuche
        '
        resources.ApplyResources(Me.txtSuche, "txtSuche")
        Me.txtSuche.Name = "txtSuche"
        '
        'lblLoadColor
        '
        Me.lblLoadColor.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lblLoadColor, "lblLoadColor")
        Me.lblLoadColor.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblLoadColor.Name = "lblLoadColor"
        Me.ToolTip1.SetToolTip(Me.lblLoadColor, resources.GetString("lblLoadColor.ToolTip"))
        '
        'lblLanguange
        '
        Me.lblLanguange.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lblLanguange, "lblLanguange")
        Me.lblLanguange.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblLanguange.Name = "lblLanguange"
        Me.ToolTip1.SetToolTip(Me.lblLanguange, resources.GetString("lblLanguange.ToolTip"))
        '
        'lblSetup
        '
        Me.lblSetup.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lblSetup, "lblSetup")
        Me.lblSetup.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblSetup.Name = "lblSetup"
        Me.ToolTip1.SetToolTip(Me.lblSetup, resources.GetString("lblSetup.ToolTip"))
        '
        'lblPrint
        '
        Me.lblPrint.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lblPrint, "lblPrint")
        Me.lblPrint.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblPrint.Name = "lblPrint"
        Me.ToolTip1.SetToolTip(Me.lblPrint, resources.GetString("lblPrint.ToolTip"))
        '
        'lblSave
        '
        Me.lblSave.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lblSave, "lblSave")
        Me.lblSave.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblSave.Name = "lblSave"
        Me.ToolTip1.SetToolTip(Me.lblSave, resources.GetString("lblSave.ToolTip"))
        '
        'Panel7
        '
        Me.Panel7.BackColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(83, Byte), Integer))
        resources.ApplyResources(Me.Panel7, "Panel7")
        Me.Panel7.Name = "Panel7"
        '
        'Panel6
        '
        resources.ApplyResources(Me.Panel6, "Panel6")
        Me.Panel6.BackColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.Panel6.Controls.Add(Me.lblCompare)
        Me.Panel6.Controls.Add(Me.lblViewStepProgress)
        Me.Panel6.Controls.Add(Me.lblChartSeries)
        Me.Panel6.Controls.Add(Me.lblChangeCurrent)
        Me.Panel6.Controls.Add(Me.lblChangeChart)
        Me.Panel6.Controls.Add(Me.lblStartStop)
        Me.Panel6.Controls.Add(Me.lblOpen)
        Me.Panel6.Controls.Add(Me.lblNew)
        Me.Panel6.Name = "Panel6"
        '
        'lblCompare
        '
        Me.lblCompare.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lblCompare, "lblCompare")
        Me.lblCompare.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblCompare.Name = "lblCompare"
        Me.ToolTip1.SetToolTip(Me.lblCompare, resources.GetString("lblCompare.ToolTip"))
        '
        'lblViewStepProgress
        '
        Me.lblViewStepProgress.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lblViewStepProgress, "lblViewStepProgress")
        Me.lblViewStepProgress.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblViewStepProgress.Name = "lblViewStepProgress"
        Me.ToolTip1.SetToolTip(Me.lblViewStepProgress, resources.GetString("lblViewStepProgress.ToolTip"))
        '
        'lblChartSeries
        '
        Me.lblChartSeries.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lblChartSeries, "lblChartSeries")
        Me.lblChartSeries.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblChartSeries.Name = "lblChartSeries"
        Me.ToolTip1.SetToolTip(Me.lblChartSeries, resources.GetString("lblChartSeries.ToolTip"))
        '
        'lblChangeCurrent
        '
        Me.lblChangeCurrent.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lblChangeCurrent, "lblChangeCurrent")
        Me.lblChangeCurrent.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblChangeCurrent.Name = "lblChangeCurrent"
        Me.ToolTip1.SetToolTip(Me.lblChangeCurrent, resources.GetString("lblChangeCurrent.ToolTip"))
        '
        'lblChangeChart
        '
        Me.lblChangeChart.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lblChangeChart, "lblChangeChart")
        Me.lblChangeChart.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblChangeChart.Name = "lblChangeChart"
        Me.ToolTip1.SetToolTip(Me.lblChangeChart, resources.GetString("lblChangeChart.ToolTip"))
        '
        'lblStartStop
        '
        Me.lblStartStop.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lblStartStop, "lblStartStop")
        Me.lblStartStop.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblStartStop.Name = "lblStartStop"
        Me.ToolTip1.SetToolTip(Me.lblStartStop, resources.GetString("lblStartStop.ToolTip"))
        '
        'lblOpen
        '
        Me.lblOpen.ContextMenuStrip = Me.ContextMenuStrip1
        Me.lblOpen.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lblOpen, "lblOpen")
        Me.lblOpen.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblOpen.Name = "lblOpen"
        Me.ToolTip1.SetToolTip(Me.lblOpen, resources.GetString("lblOpen.ToolTip"))
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ImNeuenFensterÖffnenToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'ImNeuenFensterÖffnenToolStripMenuItem
        '
        Me.ImNeuenFensterÖffnenToolStripMenuItem.Name = "ImNeuenFensterÖffnenToolStripMenuItem"
        resources.ApplyResources(Me.ImNeuenFensterÖffnenToolStripMenuItem, "ImNeuenFensterÖffnenToolStripMenuItem")
        '
        'lblNew
        '
        Me.lblNew.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lblNew, "lblNew")
        Me.lblNew.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblNew.Name = "lblNew"
        Me.ToolTip1.SetToolTip(Me.lblNew, resources.GetString("lblNew.ToolTip"))
        Me.lblNew.UseCompatibleTextRendering = True
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 72.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 28.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.UcDisplayPanel5, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.UcDisplayPanel4, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.UcDisplayPanel3, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.UcDisplayPanel2, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.UcDisplayPanel1, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.PanelTop, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.PanelChart, 0, 2)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        '
        'UcDisplayPanel5
        '
        Me.UcDisplayPanel5.BackColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.UcDisplayPanel5.CaptionFontColor = System.Drawing.Color.FromArgb(CType(CType(133, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(158, Byte), Integer))
        resources.ApplyResources(Me.UcDisplayPanel5, "UcDisplayPanel5")
        Me.UcDisplayPanel5.IconFontColor = System.Drawing.Color.OrangeRed
        Me.UcDisplayPanel5.InfoFontColor = System.Drawing.Color.Silver
        Me.UcDisplayPanel5.Name = "UcDisplayPanel5"
        Me.UcDisplayPanel5.text_Caption = "vnitřní odpor"
        Me.UcDisplayPanel5.text_Icon = "4"
        Me.UcDisplayPanel5.text_Info = "normal"
        Me.UcDisplayPanel5.text_Value = "142 mOhm"
        Me.UcDisplayPanel5.ValueFontColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(239, Byte), Integer))
        '
        'UcDisplayPanel4
        '
        Me.UcDisplayPanel4.BackColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.UcDisplayPanel4.CaptionFontColor = System.Drawing.Color.FromArgb(CType(CType(133, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(158, Byte), Integer))
        resources.ApplyResources(Me.UcDisplayPanel4, "UcDisplayPanel4")
        Me.UcDisplayPanel4.IconFontColor = System.Drawing.Color.Crimson
        Me.UcDisplayPanel4.InfoFontColor = System.Drawing.Color.Silver
        Me.UcDisplayPanel4.Name = "UcDisplayPanel4"
        Me.UcDisplayPanel4.text_Caption = "Ø napeti baterky"
        Me.UcDisplayPanel4.text_Icon = "6"
        Me.UcDisplayPanel4.text_Info = "3,5 % / 14.4V"
        Me.UcDisplayPanel4.text_Value = "13.98 V"
        Me.UcDisplayPanel4.ValueFontColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(239, Byte), Integer))
        '
        'UcDisplayPanel3
        '
        Me.UcDisplayPanel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.UcDisplayPanel3.CaptionFontColor = System.Drawing.Color.FromArgb(CType(CType(133, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(158, Byte), Integer))
        resources.ApplyResources(Me.UcDisplayPanel3, "UcDisplayPanel3")
        Me.UcDisplayPanel3.IconFontColor = System.Drawing.Color.GreenYellow
        Me.UcDisplayPanel3.InfoFontColor = System.Drawing.Color.FromArgb(CType(CType(23, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(137, Byte), Integer))
        Me.UcDisplayPanel3.Name = "UcDisplayPanel3"
        Me.UcDisplayPanel3.text_Caption = "přestávka"
        Me.UcDisplayPanel3.text_Icon = "5"
        Me.UcDisplayPanel3.text_Info = "00:12:45"
        Me.UcDisplayPanel3.text_Value = "1258 sec."
        Me.UcDisplayPanel3.ValueFontColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(239, Byte), Integer))
        '
        'UcDisplayPanel2
        '
        Me.UcDisplayPanel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.UcDisplayPanel2.CaptionFontColor = System.Drawing.Color.FromArgb(CType(CType(133, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(158, Byte), Integer))
        resources.ApplyResources(Me.UcDisplayPanel2, "UcDisplayPanel2")
        Me.UcDisplayPanel2.IconFontColor = System.Drawing.Color.GreenYellow
        Me.UcDisplayPanel2.InfoFontColor = System.Drawing.Color.FromArgb(CType(CType(23, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(137, Byte), Integer))
        Me.UcDisplayPanel2.Name = "UcDisplayPanel2"
        Me.UcDisplayPanel2.text_Caption = "energie"
        Me.UcDisplayPanel2.text_Icon = "5"
        Me.UcDisplayPanel2.text_Info = "78,4 %"
        Me.UcDisplayPanel2.text_Value = "17.48 Wh"
        Me.UcDisplayPanel2.ValueFontColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(239, Byte), Integer))
        '
        'UcDisplayPanel1
        '
        Me.UcDisplayPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.UcDisplayPanel1.CaptionFontColor = System.Drawing.Color.FromArgb(CType(CType(133, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(158, Byte), Integer))
        resources.ApplyResources(Me.UcDisplayPanel1, "UcDisplayPanel1")
        Me.UcDisplayPanel1.IconFontColor = System.Drawing.Color.GreenYellow
        Me.UcDisplayPanel1.InfoFontColor = System.Drawing.Color.FromArgb(CType(CType(23, Byte), Integer), CType(CType(165, Byte), Integer), CType(CType(137, Byte), Integer))
        Me.UcDisplayPanel1.Name = "UcDisplayPanel1"
        Me.UcDisplayPanel1.text_Caption = "kapacita"
        Me.UcDisplayPanel1.text_Icon = "5"
        Me.UcDisplayPanel1.text_Info = "88,3 %"
        Me.UcDisplayPanel1.text_Value = "2489 mAh"
        Me.UcDisplayPanel1.ValueFontColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(239, Byte), Integer))
        '
        'PanelTop
        '
        Me.PanelTop.BackColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.PanelTop.Controls.Add(Me.TableLayoutPanel3)
        Me.PanelTop.Controls.Add(Me.PanelTorte)
        resources.ApplyResources(Me.PanelTop, "PanelTop")
        Me.PanelTop.Name = "PanelTop"
        Me.TableLayoutPanel1.SetRowSpan(Me.PanelTop, 2)
        '
        'TableLayoutPanel3
        '
        resources.ApplyResources(Me.TableLayoutPanel3, "TableLayoutPanel3")
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel3.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel3.Controls.Add(Me.lblVal_IstVoltage, 0, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.lblVal_Current, 2, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.lblVal_StartVoltage, 1, 1)
        Me.TableLayoutPanel3.Controls.Add(Me.lblCapt_StartVoltage, 1, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.lblCapt_IstVoltage, 0, 0)
        Me.TableLayoutPanel3.Controls.Add(Me.lblCapt_Current, 2, 0)
        Me.TableLayoutPanel3.Name = "TableLayoutPanel3"
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 35.0!))
        Me.TableLayoutPanel3.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 65.0!))
        '
        'lblVal_IstVoltage
        '
        resources.ApplyResources(Me.lblVal_IstVoltage, "lblVal_IstVoltage")
        Me.lblVal_IstVoltage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.lblVal_IstVoltage.Name = "lblVal_IstVoltage"
        '
        'lblVal_Current
        '
        resources.ApplyResources(Me.lblVal_Current, "lblVal_Current")
        Me.lblVal_Current.ForeColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.lblVal_Current.Name = "lblVal_Current"
        '
        'lblVal_StartVoltage
        '
        resources.ApplyResources(Me.lblVal_StartVoltage, "lblVal_StartVoltage")
        Me.lblVal_StartVoltage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(235, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(239, Byte), Integer))
        Me.lblVal_StartVoltage.Name = "lblVal_StartVoltage"
        '
        'lblCapt_StartVoltage
        '
        resources.ApplyResources(Me.lblCapt_StartVoltage, "lblCapt_StartVoltage")
        Me.lblCapt_StartVoltage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(133, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.lblCapt_StartVoltage.Name = "lblCapt_StartVoltage"
        '
        'lblCapt_IstVoltage
        '
        resources.ApplyResources(Me.lblCapt_IstVoltage, "lblCapt_IstVoltage")
        Me.lblCapt_IstVoltage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(133, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.lblCapt_IstVoltage.Name = "lblCapt_IstVoltage"
        '
        'lblCapt_Current
        '
        resources.ApplyResources(Me.lblCapt_Current, "lblCapt_Current")
        Me.lblCapt_Current.ForeColor = System.Drawing.Color.FromArgb(CType(CType(133, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.lblCapt_Current.Name = "lblCapt_Current"
        '
        'PanelTorte
        '
        Me.PanelTorte.Controls.Add(Me.TableLayoutPanel2)
        resources.ApplyResources(Me.PanelTorte, "PanelTorte")
        Me.PanelTorte.Name = "PanelTorte"
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 33.33333!))
        Me.TableLayoutPanel2.Controls.Add(Me.lblCapt_Zeit, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.lblCapt_Energie, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.TestBar_Ah, 0, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.TestBar_Wh, 1, 1)
        Me.TableLayoutPanel2.Controls.Add(Me.lblCapt_Kapazität, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.TestBar_Sec, 2, 1)
        Me.TableLayoutPanel2.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel2.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 80.0!))
        '
        'lblCapt_Zeit
        '
        resources.ApplyResources(Me.lblCapt_Zeit, "lblCapt_Zeit")
        Me.lblCapt_Zeit.ForeColor = System.Drawing.Color.Gainsboro
        Me.lblCapt_Zeit.Name = "lblCapt_Zeit"
        '
        'lblCapt_Energie
        '
        resources.ApplyResources(Me.lblCapt_Energie, "lblCapt_Energie")
        Me.lblCapt_Energie.ForeColor = System.Drawing.Color.Gainsboro
        Me.lblCapt_Energie.Name = "lblCapt_Energie"
        '
        'TestBar_Ah
        '
        Me.TestBar_Ah.BalkenBackGroundColor = System.Drawing.Color.LightGray
        Me.TestBar_Ah.BalkenColor = System.Drawing.Color.DeepSkyBlue
        resources.ApplyResources(Me.TestBar_Ah, "TestBar_Ah")
        Me.TestBar_Ah.Maximum = 100
        Me.TestBar_Ah.Minimum = 0
        Me.TestBar_Ah.Name = "TestBar_Ah"
        Me.TestBar_Ah.ProgressArt = TelsaTro.TestBar.Importance.HalfCircle
        Me.TestBar_Ah.ProgressBalkenbreite = TelsaTro.TestBar.BalkenGröße.big
        Me.TestBar_Ah.showProzente = True
        Me.TestBar_Ah.Value = 70
        Me.TestBar_Ah.ValueColor = System.Drawing.Color.Black
        '
        'TestBar_Wh
        '
        Me.TestBar_Wh.BalkenBackGroundColor = System.Drawing.Color.LightGray
        Me.TestBar_Wh.BalkenColor = System.Drawing.Color.DeepSkyBlue
        resources.ApplyResources(Me.TestBar_Wh, "TestBar_Wh")
        Me.TestBar_Wh.Maximum = 100
        Me.TestBar_Wh.Minimum = 0
        Me.TestBar_Wh.Name = "TestBar_Wh"
        Me.TestBar_Wh.ProgressArt = TelsaTro.TestBar.Importance.HalfCircle
        Me.TestBar_Wh.ProgressBalkenbreite = TelsaTro.TestBar.BalkenGröße.big
        Me.TestBar_Wh.showProzente = True
        Me.TestBar_Wh.Value = 70
        Me.TestBar_Wh.ValueColor = System.Drawing.Color.Black
        '
        'lblCapt_Kapazität
        '
        resources.ApplyResources(Me.lblCapt_Kapazität, "lblCapt_Kapazität")
        Me.lblCapt_Kapazität.ForeColor = System.Drawing.Color.Gainsboro
        Me.lblCapt_Kapazität.Name = "lblCapt_Kapazität"
        '
        'TestBar_Sec
        '
        Me.TestBar_Sec.BalkenBackGroundColor = System.Drawing.Color.LightGray
        Me.TestBar_Sec.BalkenColor = System.Drawing.Color.DeepSkyBlue
        resources.ApplyResources(Me.TestBar_Sec, "TestBar_Sec")
        Me.TestBar_Sec.Maximum = 100
        Me.TestBar_Sec.Minimum = 0
        Me.TestBar_Sec.Name = "TestBar_Sec"
        Me.TestBar_Sec.ProgressArt = TelsaTro.TestBar.Importance.HalfCircle
        Me.TestBar_Sec.ProgressBalkenbreite = TelsaTro.TestBar.BalkenGröße.big
        Me.TestBar_Sec.showProzente = True
        Me.TestBar_Sec.Value = 70
        Me.TestBar_Sec.ValueColor = System.Drawing.Color.Black
        '
        'PanelChart
        '
        Me.PanelChart.BackColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.PanelChart.Controls.Add(Me.picLogo)
        Me.PanelChart.Controls.Add(Me.PanelResult)
        Me.PanelChart.Controls.Add(Me.Chart2)
        Me.PanelChart.Controls.Add(Me.Chart1)
        resources.ApplyResources(Me.PanelChart, "PanelChart")
        Me.PanelChart.Name = "PanelChart"
        Me.TableLayoutPanel1.SetRowSpan(Me.PanelChart, 3)
        '
        'picLogo
        '
        Me.picLogo.BackColor = System.Drawing.Color.Transparent
        Me.picLogo.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.picLogo, "picLogo")
        Me.picLogo.Name = "picLogo"
        Me.picLogo.TabStop = False
        '
        'PanelResult
        '
        Me.PanelResult.BackColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.PanelResult.Controls.Add(Me.TableLayoutPanel4)
        resources.ApplyResources(Me.PanelResult, "PanelResult")
        Me.PanelResult.Name = "PanelResult"
        '
        'TableLayoutPanel4
        '
        resources.ApplyResources(Me.TableLayoutPanel4, "TableLayoutPanel4")
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 25.0!))
        Me.TableLayoutPanel4.Controls.Add(Me.lblResult_NennUcap, 0, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.lblResult_NennCcap, 1, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.lblResult_NennWhcap, 2, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.lblResult_chemSyscap, 3, 0)
        Me.TableLayoutPanel4.Controls.Add(Me.lblResult_NennU, 0, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.lblResult_NennC, 1, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.lblResult_NennWh, 2, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.lblResult_chemSys, 3, 1)
        Me.TableLayoutPanel4.Controls.Add(Me.lblResult_Resultcap, 0, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.lblResult_APIcap, 1, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.lblResult_StartUcap, 2, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.lblResult_AVGCcap, 3, 3)
        Me.TableLayoutPanel4.Controls.Add(Me.lblResult_Result, 0, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.lblResult_API, 1, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.lblResult_StartU, 2, 4)
        Me.TableLayoutPanel4.Controls.Add(Me.lblResult_AVGC, 3, 4)
        Me.TableLayoutPanel4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(133, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.TableLayoutPanel4.Name = "TableLayoutPanel4"
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        Me.TableLayoutPanel4.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 20.0!))
        '
        'lblResult_NennUcap
        '
        resources.ApplyResources(Me.lblResult_NennUcap, "lblResult_NennUcap")
        Me.lblResult_NennUcap.ForeColor = System.Drawing.Color.FromArgb(CType(CType(133, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.lblResult_NennUcap.Name = "lblResult_NennUcap"
        '
        'lblResult_NennCcap
        '
        resources.ApplyResources(Me.lblResult_NennCcap, "lblResult_NennCcap")
        Me.lblResult_NennCcap.ForeColor = System.Drawing.Color.FromArgb(CType(CType(133, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.lblResult_NennCcap.Name = "lblResult_NennCcap"
        '
        'lblResult_NennWhcap
        '
        resources.ApplyResources(Me.lblResult_NennWhcap, "lblResult_NennWhcap")
        Me.lblResult_NennWhcap.ForeColor = System.Drawing.Color.FromArgb(CType(CType(133, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.lblResult_NennWhcap.Name = "lblResult_NennWhcap"
        '
        'lblResult_chemSyscap
        '
        resources.ApplyResources(Me.lblResult_chemSyscap, "lblResult_chemSyscap")
        Me.lblResult_chemSyscap.ForeColor = System.Drawing.Color.FromArgb(CType(CType(133, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.lblResult_chemSyscap.Name = "lblResult_chemSyscap"
        '
        'lblResult_NennU
        '
        resources.ApplyResources(Me.lblResult_NennU, "lblResult_NennU")
        Me.lblResult_NennU.Name = "lblResult_NennU"
        '
        'lblResult_NennC
        '
        resources.ApplyResources(Me.lblResult_NennC, "lblResult_NennC")
        Me.lblResult_NennC.Name = "lblResult_NennC"
        '
        'lblResult_NennWh
        '
        resources.ApplyResources(Me.lblResult_NennWh, "lblResult_NennWh")
        Me.lblResult_NennWh.Name = "lblResult_NennWh"
        '
        'lblResult_chemSys
        '
        resources.ApplyResources(Me.lblResult_chemSys, "lblResult_chemSys")
        Me.lblResult_chemSys.Name = "lblResult_chemSys"
        '
        'lblResult_Resultcap
        '
        resources.ApplyResources(Me.lblResult_Resultcap, "lblResult_Resultcap")
        Me.lblResult_Resultcap.ForeColor = System.Drawing.Color.FromArgb(CType(CType(133, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.lblResult_Resultcap.Name = "lblResult_Resultcap"
        '
        'lblResult_APIcap
        '
        resources.ApplyResources(Me.lblResult_APIcap, "lblResult_APIcap")
        Me.lblResult_APIcap.ForeColor = System.Drawing.Color.FromArgb(CType(CType(133, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.lblResult_APIcap.Name = "lblResult_APIcap"
        '
        'lblResult_StartUcap
        '
        resources.ApplyResources(Me.lblResult_StartUcap, "lblResult_StartUcap")
        Me.lblResult_StartUcap.ForeColor = System.Drawing.Color.FromArgb(CType(CType(133, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.lblResult_StartUcap.Name = "lblResult_StartUcap"
        '
        'lblResult_AVGCcap
        '
        resources.ApplyResources(Me.lblResult_AVGCcap, "lblResult_AVGCcap")
        Me.lblResult_AVGCcap.ForeColor = System.Drawing.Color.FromArgb(CType(CType(133, Byte), Integer), CType(CType(146, Byte), Integer), CType(CType(158, Byte), Integer))
        Me.lblResult_AVGCcap.Name = "lblResult_AVGCcap"
        '
        'lblResult_Result
        '
        resources.ApplyResources(Me.lblResult_Result, "lblResult_Result")
        Me.lblResult_Result.Name = "lblResult_Result"
        '
        'lblResult_API
        '
        resources.ApplyResources(Me.lblResult_API, "lblResult_API")
        Me.lblResult_API.Name = "lblResult_API"
        '
        'lblResult_StartU
        '
        resources.ApplyResources(Me.lblResult_StartU, "lblResult_StartU")
        Me.lblResult_StartU.Name = "lblResult_StartU"
        '
        'lblResult_AVGC
        '
        resources.ApplyResources(Me.lblResult_AVGC, "lblResult_AVGC")
        Me.lblResult_AVGC.Name = "lblResult_AVGC"
        '
        'Chart2
        '
        Me.Chart2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.Chart2.BackSecondaryColor = System.Drawing.Color.White
        Me.Chart2.BorderlineColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(105, Byte), Integer))
        Me.Chart2.BorderlineWidth = 0
        ChartArea4.Area3DStyle.IsClustered = True
        ChartArea4.Area3DStyle.IsRightAngleAxes = False
        ChartArea4.Area3DStyle.Perspective = 10
        ChartArea4.Area3DStyle.PointGapDepth = 0
        ChartArea4.Area3DStyle.Rotation = 0
        ChartArea4.Area3DStyle.WallWidth = 0
        ChartArea4.AxisX.LabelStyle.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold)
        ChartArea4.AxisX.LineColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        ChartArea4.AxisX.MajorGrid.LineColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        ChartArea4.AxisY.LabelStyle.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold)
        ChartArea4.AxisY.LineColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        ChartArea4.AxisY.MajorGrid.LineColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        ChartArea4.BackColor = System.Drawing.Color.Transparent
        ChartArea4.BackSecondaryColor = System.Drawing.Color.Transparent
        ChartArea4.BorderColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        ChartArea4.BorderWidth = 0
        ChartArea4.Name = "Voltage Range"
        ChartArea4.ShadowColor = System.Drawing.Color.Transparent
        Me.Chart2.ChartAreas.Add(ChartArea4)
        resources.ApplyResources(Me.Chart2, "Chart2")
        Legend3.Alignment = System.Drawing.StringAlignment.Center
        Legend3.BackColor = System.Drawing.Color.Transparent
        Legend3.Docking = System.Windows.Forms.DataVisualization.Charting.Docking.Bottom
        Legend3.Enabled = False
        Legend3.Font = New System.Drawing.Font("Trebuchet MS", 8.25!, System.Drawing.FontStyle.Bold)
        Legend3.IsTextAutoFit = False
        Legend3.Name = "Default"
        Me.Chart2.Legends.Add(Legend3)
        Me.Chart2.Name = "Chart2"
        Series2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(180, Byte), Integer), CType(CType(26, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(105, Byte), Integer))
        Series2.ChartArea = "Voltage Range"
        Series2.ChartType = System.Windows.Forms.DataVisualization.Charting.SeriesChartType.Doughnut
        Series2.Color = System.Drawing.Color.FromArgb(CType(CType(220, Byte), Integer), CType(CType(65, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(240, Byte), Integer))
        Series2.CustomProperties = "DoughnutRadius=60, PieDrawingStyle=SoftEdge, PieLabelStyle=Disabled"
        Series2.Legend = "Default"
        Series2.Name = "Default"
        DataPoint1.CustomProperties = "Exploded=false"
        DataPoint1.Label = "France"
        DataPoint2.CustomProperties = "Exploded=false"
        DataPoint2.Label = "Canada"
        DataPoint3.CustomProperties = "Exploded=false"
        DataPoint3.Label = "UK"
        DataPoint4.CustomProperties = "Exploded=false"
        DataPoint4.Label = "USA"
        DataPoint5.CustomProperties = "Exploded=false"
        DataPoint5.Label = "Italy"
        Series2.Points.Add(DataPoint1)
        Series2.Points.Add(DataPoint2)
        Series2.Points.Add(DataPoint3)
        Series2.Points.Add(DataPoint4)
        Series2.Points.Add(DataPoint5)
        Series2.XValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.String
        Series2.YValueType = System.Windows.Forms.DataVisualization.Charting.ChartValueType.Double
        Me.Chart2.Series.Add(Series2)
        Me.Chart2.Tag = "1"
        Title1.BorderDashStyle = System.Windows.Forms.DataVisualization.Charting.ChartDashStyle.NotSet
        Title1.Font = New System.Drawing.Font("Trebuchet MS", 14.25!, System.Drawing.FontStyle.Bold)
        Title1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(26, Byte), Integer), CType(CType(59, Byte), Integer), CType(CType(105, Byte), Integer))
        Title1.Name = "Title1"
        Title1.ShadowColor = System.Drawing.Color.White
        Title1.Text = "Doughnut Chart"
        Me.Chart2.Titles.Add(Title1)
        '
        'Chart1
        '
        Me.Chart1.BackColor = System.Drawing.Color.FromArgb(CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer), CType(CType(50, Byte), Integer))
        ChartArea2.Name = "Default"
        ChartArea1.Name = "ChartAreaStrom"
        Me.Chart1.ChartAreas.Add(ChartArea2)
        Me.Chart1.ChartAreas.Add(ChartArea1)
        Me.Chart1.ContextMenuStrip = Me.ContextMenuStrip2
        resources.ApplyResources(Me.Chart1, "Chart1")
        Legend1.Name = "Legend1"
        Me.Chart1.Legends.Add(Legend1)
        Me.Chart1.Name = "Chart1"
        Series1.ChartArea = "Default"
        Series1.Legend = "Legend1"
        Series1.Name = "Series1"
        Me.Chart1.Series.Add(Series1)
        '
        'ContextMenuStrip2
        '
        Me.ContextMenuStrip2.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ContextMenuStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExportToCSVOpenFormatToolStripMenuItem, Me.ExportToCSVToolStripMenuItem, Me.ToolStripMenuItem1, Me.ChartTypeToolStripMenuItem})
        Me.ContextMenuStrip2.Name = "ContextMenuStrip2"
        resources.ApplyResources(Me.ContextMenuStrip2, "ContextMenuStrip2")
        '
        'ExportToCSVOpenFormatToolStripMenuItem
        '
        Me.ExportToCSVOpenFormatToolStripMenuItem.Name = "ExportToCSVOpenFormatToolStripMenuItem"
        resources.ApplyResources(Me.ExportToCSVOpenFormatToolStripMenuItem, "ExportToCSVOpenFormatToolStripMenuItem")
        '
        'ExportToCSVToolStripMenuItem
        '
        Me.ExportToCSVToolStripMenuItem.Name = "ExportToCSVToolStripMenuItem"
        resources.ApplyResources(Me.ExportToCSVToolStripMenuItem, "ExportToCSVToolStripMenuItem")
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'ChartTypeToolStripMenuItem
        '
        Me.ChartTypeToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FastlineToolStripMenuItem, Me.LineToolStripMenuItem, Me.SplineToolStripMenuItem})
        Me.ChartTypeToolStripMenuItem.Name = "ChartTypeToolStripMenuItem"
        resources.ApplyResources(Me.ChartTypeToolStripMenuItem, "ChartTypeToolStripMenuItem")
        '
        'FastlineToolStripMenuItem
        '
        Me.FastlineToolStripMenuItem.Name = "FastlineToolStripMenuItem"
        resources.ApplyResources(Me.FastlineToolStripMenuItem, "FastlineToolStripMenuItem")
        '
        'LineToolStripMenuItem
        '
        Me.LineToolStripMenuItem.Name = "LineToolStripMenuItem"
        resources.ApplyResources(Me.LineToolStripMenuItem, "LineToolStripMenuItem")
        '
        'SplineToolStripMenuItem
        '
        Me.SplineToolStripMenuItem.Name = "SplineToolStripMenuItem"
        resources.ApplyResources(Me.SplineToolStripMenuItem, "SplineToolStripMenuItem")
        '
        'PanelStatusBar
        '
        resources.ApplyResources(Me.PanelStatusBar, "PanelStatusBar")
        Me.PanelStatusBar.Controls.Add(Me.lblAkkuTemp)
        Me.PanelStatusBar.Controls.Add(Me.lblBottom_Lang)
        Me.PanelStatusBar.Controls.Add(Me.lblBottom_CutOfVoltage)
        Me.PanelStatusBar.Controls.Add(Me.lblDeviceTemp)
        Me.PanelStatusBar.Controls.Add(Me.lblDevicePower)
        Me.PanelStatusBar.Controls.Add(Me.lblStatus)
        Me.PanelStatusBar.Name = "PanelStatusBar"
        '
        'lblAkkuTemp
        '
        resources.ApplyResources(Me.lblAkkuTemp, "lblAkkuTemp")
        Me.lblAkkuTemp.BackColor = System.Drawing.Color.Transparent
        Me.lblAkkuTemp.ForeColor = System.Drawing.Color.Gainsboro
        Me.lblAkkuTemp.Name = "lblAkkuTemp"
        '
        'lblBottom_Lang
        '
        Me.lblBottom_Lang.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.lblBottom_Lang, "lblBottom_Lang")
        Me.lblBottom_Lang.ForeColor = System.Drawing.Color.Gainsboro
        Me.lblBottom_Lang.Name = "lblBottom_Lang"
        '
        'lblBottom_CutOfVoltage
        '
        resources.ApplyResources(Me.lblBottom_CutOfVoltage, "lblBottom_CutOfVoltage")
        Me.lblBottom_CutOfVoltage.BackColor = System.Drawing.Color.Transparent
        Me.lblBottom_CutOfVoltage.ForeColor = System.Drawing.Color.Gainsboro
        Me.lblBottom_CutOfVoltage.Name = "lblBottom_CutOfVoltage"
        '
        'lblDeviceTemp
        '
        resources.ApplyResources(Me.lblDeviceTemp, "lblDeviceTemp")
        Me.lblDeviceTemp.BackColor = System.Drawing.Color.Transparent
        Me.lblDeviceTemp.ForeColor = System.Drawing.Color.Gainsboro
        Me.lblDeviceTemp.Name = "lblDeviceTemp"
        '
        'lblDevicePower
        '
        resources.ApplyResources(Me.lblDevicePower, "lblDevicePower")
        Me.lblDevicePower.BackColor = System.Drawing.Color.Transparent
        Me.lblDevicePower.ForeColor = System.Drawing.Color.Gainsboro
        Me.lblDevicePower.Name = "lblDevicePower"
        '
        'lblStatus
        '
        resources.ApplyResources(Me.lblStatus, "lblStatus")
        Me.lblStatus.BackColor = System.Drawing.Color.Transparent
        Me.lblStatus.ForeColor = System.Drawing.Color.Gainsboro
        Me.lblStatus.Name = "lblStatus"
        '
        'PrintPreviewDialog1
        '
        resources.ApplyResources(Me.PrintPreviewDialog1, "PrintPreviewDialog1")
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        '
        'TimerSizeChange
        '
        Me.TimerSizeChange.Interval = 250
        '
        'SerialPort1
        '
        '
        'TimerAlive
        '
        Me.TimerAlive.Interval = 3000
        '
        'TimerDischargeTime
        '
        Me.TimerDischargeTime.Interval = 1000
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'PrintDialog1
        '
        Me.PrintDialog1.Document = Me.PrintDocument1
        Me.PrintDialog1.UseEXDialog = True
        '
        'PageSetupDialog1
        '
        Me.PageSetupDialog1.Document = Me.PrintDocument1
        '
        'TimerRampe
        '
        Me.TimerRampe.Interval = 1000
        '
        'TimerEOF
        '
        '
        'frmMain
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(49, Byte), Integer))
        Me.Controls.Add(Me.PanelStatusBar)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.Panel8)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Panel6)
        Me.Name = "frmMain"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel8.ResumeLayout(False)
        Me.Panel8.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.PanelTop.ResumeLayout(False)
        Me.TableLayoutPanel3.ResumeLayout(False)
        Me.PanelTorte.ResumeLayout(False)
        Me.PanelTorte.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.PanelChart.ResumeLayout(False)
        CType(Me.picLogo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelResult.ResumeLayout(False)
        Me.TableLayoutPanel4.ResumeLayout(False)
        CType(Me.Chart2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Chart1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip2.ResumeLayout(False)
        Me.PanelStatusBar.ResumeLayout(False)
        Me.PanelStatusBar.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
