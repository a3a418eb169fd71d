<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucStep3
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucStep3))
        Me.btnBack = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.lblH1 = New System.Windows.Forms.Label()
        Me.chkBenutzerdefiniert = New System.Windows.Forms.CheckBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblVal_DischargeTimeKonstant = New System.Windows.Forms.Label()
        Me.Panel_ab_Version7 = New System.Windows.Forms.Panel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.numRampe = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblMaxA = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtAmpere = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtAbschaltU1 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.rdb_Custom = New System.Windows.Forms.RadioButton()
        Me.rdb_Max = New System.Windows.Forms.RadioButton()
        Me.rdb_2C = New System.Windows.Forms.RadioButton()
        Me.rdb_1C = New System.Windows.Forms.RadioButton()
        Me.rdb_05C = New System.Windows.Forms.RadioButton()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.chkStandard = New System.Windows.Forms.CheckBox()
        Me.lblLoad = New System.Windows.Forms.Label()
        Me.lblSave = New System.Windows.Forms.Label()
        Me.lblVal_mAh = New System.Windows.Forms.Label()
        Me.lblCap_CalculatMAH = New System.Windows.Forms.Label()
        Me.lblVal_DischargeTime = New System.Windows.Forms.Label()
        Me.lblCap_DischargeTime = New System.Windows.Forms.Label()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.col_0 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.GridLeerenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StufeLöschenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StufenDuplizierenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkPre_Charge = New System.Windows.Forms.CheckBox()
        Me.numCutOffAfterMinutes = New System.Windows.Forms.NumericUpDown()
        Me.Panel1.SuspendLayout()
        Me.Panel_ab_Version7.SuspendLayout()
        CType(Me.numRampe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        CType(Me.numCutOffAfterMinutes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnBack
        '
        Me.btnBack.BackColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(83, Byte), Integer))
        resources.ApplyResources(Me.btnBack, "btnBack")
        Me.btnBack.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnBack.Name = "btnBack"
        Me.btnBack.UseVisualStyleBackColor = False
        '
        'btnNext
        '
        Me.btnNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(49, Byte), Integer))
        resources.ApplyResources(Me.btnNext, "btnNext")
        Me.btnNext.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnNext.Name = "btnNext"
        Me.btnNext.UseVisualStyleBackColor = False
        '
        'lblH1
        '
        resources.ApplyResources(Me.lblH1, "lblH1")
        Me.lblH1.ForeColor = System.Drawing.Color.LightSlateGray
        Me.lblH1.Name = "lblH1"
        '
        'chkBenutzerdefiniert
        '
        resources.ApplyResources(Me.chkBenutzerdefiniert, "chkBenutzerdefiniert")
        Me.chkBenutzerdefiniert.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chkBenutzerdefiniert.Name = "chkBenutzerdefiniert"
        Me.chkBenutzerdefiniert.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.numCutOffAfterMinutes)
        Me.Panel1.Controls.Add(Me.lblVal_DischargeTimeKonstant)
        Me.Panel1.Controls.Add(Me.Panel_ab_Version7)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.lblMaxA)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.txtAmpere)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.TableLayoutPanel1)
        Me.Panel1.Controls.Add(Me.rdb_Custom)
        Me.Panel1.Controls.Add(Me.rdb_Max)
        Me.Panel1.Controls.Add(Me.rdb_2C)
        Me.Panel1.Controls.Add(Me.rdb_1C)
        Me.Panel1.Controls.Add(Me.rdb_05C)
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'lblVal_DischargeTimeKonstant
        '
        resources.ApplyResources(Me.lblVal_DischargeTimeKonstant, "lblVal_DischargeTimeKonstant")
        Me.lblVal_DischargeTimeKonstant.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblVal_DischargeTimeKonstant.Name = "lblVal_DischargeTimeKonstant"
        Me.lblVal_DischargeTimeKonstant.Tag = "0"
        '
        'Panel_ab_Version7
        '
        Me.Panel_ab_Version7.Controls.Add(Me.Label7)
        Me.Panel_ab_Version7.Controls.Add(Me.numRampe)
        Me.Panel_ab_Version7.Controls.Add(Me.Label6)
        resources.ApplyResources(Me.Panel_ab_Version7, "Panel_ab_Version7")
        Me.Panel_ab_Version7.Name = "Panel_ab_Version7"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.ForeColor = System.Drawing.Color.Gainsboro
        Me.Label7.Name = "Label7"
        '
        'numRampe
        '
        Me.numRampe.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.numRampe, "numRampe")
        Me.numRampe.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.numRampe.Name = "numRampe"
        Me.ToolTip1.SetToolTip(Me.numRampe, resources.GetString("numRampe.ToolTip"))
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.Color.Gainsboro
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label5.Name = "Label5"
        '
        'lblMaxA
        '
        resources.ApplyResources(Me.lblMaxA, "lblMaxA")
        Me.lblMaxA.ForeColor = System.Drawing.Color.Gainsboro
        Me.lblMaxA.Name = "lblMaxA"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.Color.Silver
        Me.Label4.Name = "Label4"
        '
        'txtAmpere
        '
        Me.txtAmpere.BackColor = System.Drawing.Color.Silver
        resources.ApplyResources(Me.txtAmpere, "txtAmpere")
        Me.txtAmpere.Name = "txtAmpere"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.Silver
        Me.Label3.Name = "Label3"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtAbschaltU1, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 2, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.Gainsboro
        Me.Label1.Name = "Label1"
        '
        'txtAbschaltU1
        '
        Me.txtAbschaltU1.BackColor = System.Drawing.Color.Silver
        resources.ApplyResources(Me.txtAbschaltU1, "txtAbschaltU1")
        Me.txtAbschaltU1.Name = "txtAbschaltU1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.Gainsboro
        Me.Label2.Name = "Label2"
        '
        'rdb_Custom
        '
        resources.ApplyResources(Me.rdb_Custom, "rdb_Custom")
        Me.rdb_Custom.ForeColor = System.Drawing.Color.Gainsboro
        Me.rdb_Custom.Name = "rdb_Custom"
        Me.rdb_Custom.TabStop = True
        Me.rdb_Custom.UseVisualStyleBackColor = True
        '
        'rdb_Max
        '
        resources.ApplyResources(Me.rdb_Max, "rdb_Max")
        Me.rdb_Max.ForeColor = System.Drawing.Color.Gainsboro
        Me.rdb_Max.Name = "rdb_Max"
        Me.rdb_Max.TabStop = True
        Me.rdb_Max.UseVisualStyleBackColor = True
        '
        'rdb_2C
        '
        resources.ApplyResources(Me.rdb_2C, "rdb_2C")
        Me.rdb_2C.ForeColor = System.Drawing.Color.Gainsboro
        Me.rdb_2C.Name = "rdb_2C"
        Me.rdb_2C.TabStop = True
        Me.rdb_2C.UseVisualStyleBackColor = True
        '
        'rdb_1C
        '
        resources.ApplyResources(Me.rdb_1C, "rdb_1C")
        Me.rdb_1C.ForeColor = System.Drawing.Color.Gainsboro
        Me.rdb_1C.Name = "rdb_1C"
        Me.rdb_1C.TabStop = True
        Me.rdb_1C.UseVisualStyleBackColor = True
        '
        'rdb_05C
        '
        resources.ApplyResources(Me.rdb_05C, "rdb_05C")
        Me.rdb_05C.ForeColor = System.Drawing.Color.Gainsboro
        Me.rdb_05C.Name = "rdb_05C"
        Me.rdb_05C.TabStop = True
        Me.rdb_05C.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(49, Byte), Integer))
        Me.Panel2.Controls.Add(Me.chkStandard)
        Me.Panel2.Controls.Add(Me.lblLoad)
        Me.Panel2.Controls.Add(Me.lblSave)
        Me.Panel2.Controls.Add(Me.lblVal_mAh)
        Me.Panel2.Controls.Add(Me.lblCap_CalculatMAH)
        Me.Panel2.Controls.Add(Me.lblVal_DischargeTime)
        Me.Panel2.Controls.Add(Me.lblCap_DischargeTime)
        Me.Panel2.Controls.Add(Me.DataGridView1)
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'chkStandard
        '
        resources.ApplyResources(Me.chkStandard, "chkStandard")
        Me.chkStandard.Name = "chkStandard"
        Me.chkStandard.UseVisualStyleBackColor = True
        '
        'lblLoad
        '
        resources.ApplyResources(Me.lblLoad, "lblLoad")
        Me.lblLoad.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblLoad.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblLoad.Name = "lblLoad"
        '
        'lblSave
        '
        resources.ApplyResources(Me.lblSave, "lblSave")
        Me.lblSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSave.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblSave.Name = "lblSave"
        '
        'lblVal_mAh
        '
        resources.ApplyResources(Me.lblVal_mAh, "lblVal_mAh")
        Me.lblVal_mAh.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblVal_mAh.Name = "lblVal_mAh"
        Me.lblVal_mAh.Tag = "0"
        '
        'lblCap_CalculatMAH
        '
        resources.ApplyResources(Me.lblCap_CalculatMAH, "lblCap_CalculatMAH")
        Me.lblCap_CalculatMAH.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblCap_CalculatMAH.Name = "lblCap_CalculatMAH"
        '
        'lblVal_DischargeTime
        '
        resources.ApplyResources(Me.lblVal_DischargeTime, "lblVal_DischargeTime")
        Me.lblVal_DischargeTime.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblVal_DischargeTime.Name = "lblVal_DischargeTime"
        Me.lblVal_DischargeTime.Tag = "0"
        '
        'lblCap_DischargeTime
        '
        resources.ApplyResources(Me.lblCap_DischargeTime, "lblCap_DischargeTime")
        Me.lblCap_DischargeTime.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblCap_DischargeTime.Name = "lblCap_DischargeTime"
        '
        'DataGridView1
        '
        Me.DataGridView1.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DataGridView1.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(49, Byte), Integer))
        Me.DataGridView1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.col_0, Me.col_1, Me.col_2, Me.col_3, Me.col_4})
        Me.DataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        resources.ApplyResources(Me.DataGridView1, "DataGridView1")
        Me.DataGridView1.MultiSelect = False
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        Me.DataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        '
        'col_0
        '
        resources.ApplyResources(Me.col_0, "col_0")
        Me.col_0.Name = "col_0"
        '
        'col_1
        '
        resources.ApplyResources(Me.col_1, "col_1")
        Me.col_1.Name = "col_1"
        '
        'col_2
        '
        resources.ApplyResources(Me.col_2, "col_2")
        Me.col_2.Name = "col_2"
        '
        'col_3
        '
        resources.ApplyResources(Me.col_3, "col_3")
        Me.col_3.Name = "col_3"
        '
        'col_4
        '
        resources.ApplyResources(Me.col_4, "col_4")
        Me.col_4.Name = "col_4"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GridLeerenToolStripMenuItem, Me.StufeLöschenToolStripMenuItem, Me.StufenDuplizierenToolStripMenuItem})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'GridLeerenToolStripMenuItem
        '
        Me.GridLeerenToolStripMenuItem.Name = "GridLeerenToolStripMenuItem"
        resources.ApplyResources(Me.GridLeerenToolStripMenuItem, "GridLeerenToolStripMenuItem")
        '
        'StufeLöschenToolStripMenuItem
        '
        Me.StufeLöschenToolStripMenuItem.Name = "StufeLöschenToolStripMenuItem"
        resources.ApplyResources(Me.StufeLöschenToolStripMenuItem, "StufeLöschenToolStripMenuItem")
        '
        'StufenDuplizierenToolStripMenuItem
        '
        Me.StufenDuplizierenToolStripMenuItem.Name = "StufenDuplizierenToolStripMenuItem"
        resources.ApplyResources(Me.StufenDuplizierenToolStripMenuItem, "StufenDuplizierenToolStripMenuItem")
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
        Me.ToolTip1.ToolTipTitle = "Info"
        '
        'chkPre_Charge
        '
        resources.ApplyResources(Me.chkPre_Charge, "chkPre_Charge")
        Me.chkPre_Charge.Name = "chkPre_Charge"
        Me.chkPre_Charge.UseVisualStyleBackColor = True
        '
        'numCutOffAfterMinutes
        '
        Me.numCutOffAfterMinutes.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.numCutOffAfterMinutes, "numCutOffAfterMinutes")
        Me.numCutOffAfterMinutes.Maximum = New Decimal(New Integer() {600, 0, 0, 0})
        Me.numCutOffAfterMinutes.Name = "numCutOffAfterMinutes"
        Me.ToolTip1.SetToolTip(Me.numCutOffAfterMinutes, resources.GetString("numCutOffAfterMinutes.ToolTip"))
        '
        'ucStep3
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.Controls.Add(Me.chkPre_Charge)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.chkBenutzerdefiniert)
        Me.Controls.Add(Me.lblH1)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "ucStep3"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.Panel_ab_Version7.ResumeLayout(False)
        Me.Panel_ab_Version7.PerformLayout()
        CType(Me.numRampe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        CType(Me.numCutOffAfterMinutes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents lblH1 As System.Windows.Forms.Label
    Friend WithEvents chkBenutzerdefiniert As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtAmpere As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtAbschaltU1 As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rdb_Custom As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_Max As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_2C As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_1C As System.Windows.Forms.RadioButton
    Friend WithEvents rdb_05C As System.Windows.Forms.RadioButton
    Friend WithEvents lblMaxA As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents lblVal_mAh As System.Windows.Forms.Label
    Friend WithEvents lblCap_CalculatMAH As System.Windows.Forms.Label
    Friend WithEvents lblVal_DischargeTime As System.Windows.Forms.Label
    Friend WithEvents lblCap_DischargeTime As System.Windows.Forms.Label
    Friend WithEvents lblSave As System.Windows.Forms.Label
    Friend WithEvents lblLoad As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents lblVal_DischargeTimeKonstant As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents GridLeerenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StufeLöschenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StufenDuplizierenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chkStandard As System.Windows.Forms.CheckBox
    Friend WithEvents col_0 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents col_4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel_ab_Version7 As System.Windows.Forms.Panel
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents numRampe As System.Windows.Forms.NumericUpDown
    Friend WithEvents chkPre_Charge As System.Windows.Forms.CheckBox
    Friend WithEvents numCutOffAfterMinutes As System.Windows.Forms.NumericUpDown

End Class
