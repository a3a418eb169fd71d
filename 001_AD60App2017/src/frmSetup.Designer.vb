<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetup
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSetup))
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkGenerateSaveName = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.chkViewRiChart = New System.Windows.Forms.CheckBox()
        Me.chkMinorGrid = New System.Windows.Forms.CheckBox()
        Me.numChartPoints = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.TableLayoutPanelRegel = New System.Windows.Forms.TableLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cboArchiving = New System.Windows.Forms.ComboBox()
        Me.GroupBoxFileSystem = New System.Windows.Forms.GroupBox()
        Me.txtFilePath = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.GroupBoxSQL = New System.Windows.Forms.GroupBox()
        Me.btnSaveSQLconn = New System.Windows.Forms.Button()
        Me.txtDatenbank = New System.Windows.Forms.TextBox()
        Me.txtServer = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPW = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtBN = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.rdbOptionalData = New System.Windows.Forms.RadioButton()
        Me.rdbNothing = New System.Windows.Forms.RadioButton()
        Me.rdbLogo = New System.Windows.Forms.RadioButton()
        Me.rdbAdress = New System.Windows.Forms.RadioButton()
        Me.panelAdress = New System.Windows.Forms.Panel()
        Me.txtAdress = New System.Windows.Forms.TextBox()
        Me.panelLogo = New System.Windows.Forms.Panel()
        Me.btnOpenLogoPath = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.txtLogoPath = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkPflichtflder = New System.Windows.Forms.CheckBox()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.numChartPoints, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.TableLayoutPanelRegel.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBoxFileSystem.SuspendLayout()
        Me.GroupBoxSQL.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.panelAdress.SuspendLayout()
        Me.panelLogo.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        resources.ApplyResources(Me.TabControl1, "TabControl1")
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox2)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        resources.ApplyResources(Me.TabPage1, "TabPage1")
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkGenerateSaveName)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'chkGenerateSaveName
        '
        resources.ApplyResources(Me.chkGenerateSaveName, "chkGenerateSaveName")
        Me.chkGenerateSaveName.Name = "chkGenerateSaveName"
        Me.chkGenerateSaveName.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkViewRiChart)
        Me.GroupBox1.Controls.Add(Me.chkMinorGrid)
        Me.GroupBox1.Controls.Add(Me.numChartPoints)
        Me.GroupBox1.Controls.Add(Me.Label6)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'chkViewRiChart
        '
        resources.ApplyResources(Me.chkViewRiChart, "chkViewRiChart")
        Me.chkViewRiChart.Name = "chkViewRiChart"
        Me.chkViewRiChart.UseVisualStyleBackColor = True
        '
        'chkMinorGrid
        '
        resources.ApplyResources(Me.chkMinorGrid, "chkMinorGrid")
        Me.chkMinorGrid.Name = "chkMinorGrid"
        Me.chkMinorGrid.UseVisualStyleBackColor = True
        '
        'numChartPoints
        '
        resources.ApplyResources(Me.numChartPoints, "numChartPoints")
        Me.numChartPoints.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.numChartPoints.Maximum = New Decimal(New Integer() {9000, 0, 0, 0})
        Me.numChartPoints.Name = "numChartPoints"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.TableLayoutPanelRegel)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.Controls.Add(Me.cboArchiving)
        Me.TabPage2.Controls.Add(Me.GroupBoxFileSystem)
        Me.TabPage2.Controls.Add(Me.GroupBoxSQL)
        resources.ApplyResources(Me.TabPage2, "TabPage2")
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TableLayoutPanelRegel
        '
        resources.ApplyResources(Me.TableLayoutPanelRegel, "TableLayoutPanelRegel")
        Me.TableLayoutPanelRegel.Controls.Add(Me.Label2, 0, 0)
        Me.TableLayoutPanelRegel.Controls.Add(Me.NumericUpDown1, 1, 0)
        Me.TableLayoutPanelRegel.Controls.Add(Me.Label10, 2, 0)
        Me.TableLayoutPanelRegel.Name = "TableLayoutPanelRegel"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'NumericUpDown1
        '
        resources.ApplyResources(Me.NumericUpDown1, "NumericUpDown1")
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label9
        '
        Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'cboArchiving
        '
        resources.ApplyResources(Me.cboArchiving, "cboArchiving")
        Me.cboArchiving.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboArchiving.FormattingEnabled = True
        Me.cboArchiving.Items.AddRange(New Object() {resources.GetString("cboArchiving.Items"), resources.GetString("cboArchiving.Items1"), resources.GetString("cboArchiving.Items2")})
        Me.cboArchiving.Name = "cboArchiving"
        '
        'GroupBoxFileSystem
        '
        resources.ApplyResources(Me.GroupBoxFileSystem, "GroupBoxFileSystem")
        Me.GroupBoxFileSystem.Controls.Add(Me.txtFilePath)
        Me.GroupBoxFileSystem.Controls.Add(Me.Label8)
        Me.GroupBoxFileSystem.Name = "GroupBoxFileSystem"
        Me.GroupBoxFileSystem.TabStop = False
        '
        'txtFilePath
        '
        resources.ApplyResources(Me.txtFilePath, "txtFilePath")
        Me.txtFilePath.Name = "txtFilePath"
        '
        'Label8
        '
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'GroupBoxSQL
        '
        resources.ApplyResources(Me.GroupBoxSQL, "GroupBoxSQL")
        Me.GroupBoxSQL.Controls.Add(Me.btnSaveSQLconn)
        Me.GroupBoxSQL.Controls.Add(Me.txtDatenbank)
        Me.GroupBoxSQL.Controls.Add(Me.txtServer)
        Me.GroupBoxSQL.Controls.Add(Me.Label5)
        Me.GroupBoxSQL.Controls.Add(Me.Label1)
        Me.GroupBoxSQL.Controls.Add(Me.txtPW)
        Me.GroupBoxSQL.Controls.Add(Me.Label4)
        Me.GroupBoxSQL.Controls.Add(Me.txtBN)
        Me.GroupBoxSQL.Controls.Add(Me.Label3)
        Me.GroupBoxSQL.Name = "GroupBoxSQL"
        Me.GroupBoxSQL.TabStop = False
        '
        'btnSaveSQLconn
        '
        resources.ApplyResources(Me.btnSaveSQLconn, "btnSaveSQLconn")
        Me.btnSaveSQLconn.Name = "btnSaveSQLconn"
        Me.btnSaveSQLconn.UseVisualStyleBackColor = True
        '
        'txtDatenbank
        '
        resources.ApplyResources(Me.txtDatenbank, "txtDatenbank")
        Me.txtDatenbank.Name = "txtDatenbank"
        '
        'txtServer
        '
        resources.ApplyResources(Me.txtServer, "txtServer")
        Me.txtServer.Name = "txtServer"
        '
        'Label5
        '
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label1
        '
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'txtPW
        '
        resources.ApplyResources(Me.txtPW, "txtPW")
        Me.txtPW.Name = "txtPW"
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'txtBN
        '
        resources.ApplyResources(Me.txtBN, "txtBN")
        Me.txtBN.Name = "txtBN"
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox3)
        Me.TabPage3.Controls.Add(Me.chkPflichtflder)
        resources.ApplyResources(Me.TabPage3, "TabPage3")
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Controls.Add(Me.TableLayoutPanel1)
        Me.GroupBox3.Controls.Add(Me.panelAdress)
        Me.GroupBox3.Controls.Add(Me.panelLogo)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.rdbOptionalData, 3, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.rdbNothing, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.rdbLogo, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.rdbAdress, 2, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'rdbOptionalData
        '
        resources.ApplyResources(Me.rdbOptionalData, "rdbOptionalData")
        Me.rdbOptionalData.Name = "rdbOptionalData"
        Me.rdbOptionalData.TabStop = True
        Me.ToolTip1.SetToolTip(Me.rdbOptionalData, resources.GetString("rdbOptionalData.ToolTip"))
        Me.rdbOptionalData.UseVisualStyleBackColor = True
        '
        'rdbNothing
        '
        resources.ApplyResources(Me.rdbNothing, "rdbNothing")
        Me.rdbNothing.Name = "rdbNothing"
        Me.rdbNothing.TabStop = True
        Me.rdbNothing.UseVisualStyleBackColor = True
        '
        'rdbLogo
        '
        resources.ApplyResources(Me.rdbLogo, "rdbLogo")
        Me.rdbLogo.Name = "rdbLogo"
        Me.rdbLogo.TabStop = True
        Me.rdbLogo.UseVisualStyleBackColor = True
        '
        'rdbAdress
        '
        resources.ApplyResources(Me.rdbAdress, "rdbAdress")
        Me.rdbAdress.Name = "rdbAdress"
        Me.rdbAdress.TabStop = True
        Me.rdbAdress.UseVisualStyleBackColor = True
        '
        'panelAdress
        '
        Me.panelAdress.Controls.Add(Me.txtAdress)
        resources.ApplyResources(Me.panelAdress, "panelAdress")
        Me.panelAdress.Name = "panelAdress"
        '
        'txtAdress
        '
        resources.ApplyResources(Me.txtAdress, "txtAdress")
        Me.txtAdress.Name = "txtAdress"
        '
        'panelLogo
        '
        Me.panelLogo.Controls.Add(Me.btnOpenLogoPath)
        Me.panelLogo.Controls.Add(Me.PictureBox1)
        Me.panelLogo.Controls.Add(Me.txtLogoPath)
        Me.panelLogo.Controls.Add(Me.Label7)
        resources.ApplyResources(Me.panelLogo, "panelLogo")
        Me.panelLogo.Name = "panelLogo"
        '
        'btnOpenLogoPath
        '
        resources.ApplyResources(Me.btnOpenLogoPath, "btnOpenLogoPath")
        Me.btnOpenLogoPath.Name = "btnOpenLogoPath"
        Me.btnOpenLogoPath.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'txtLogoPath
        '
        resources.ApplyResources(Me.txtLogoPath, "txtLogoPath")
        Me.txtLogoPath.Name = "txtLogoPath"
        Me.txtLogoPath.ReadOnly = True
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlDarkDark
        Me.Label7.Name = "Label7"
        '
        'chkPflichtflder
        '
        resources.ApplyResources(Me.chkPflichtflder, "chkPflichtflder")
        Me.chkPflichtflder.Name = "chkPflichtflder"
        Me.chkPflichtflder.UseVisualStyleBackColor = True
        '
        'frmSetup
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.TabControl1)
        Me.Name = "frmSetup"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.numChartPoints, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.TableLayoutPanelRegel.ResumeLayout(False)
        Me.TableLayoutPanelRegel.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBoxFileSystem.ResumeLayout(False)
        Me.GroupBoxFileSystem.PerformLayout()
        Me.GroupBoxSQL.ResumeLayout(False)
        Me.GroupBoxSQL.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.panelAdress.ResumeLayout(False)
        Me.panelAdress.PerformLayout()
        Me.panelLogo.ResumeLayout(False)
        Me.panelLogo.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents btnSaveSQLconn As System.Windows.Forms.Button
    Friend WithEvents txtServer As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtBN As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtPW As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtDatenbank As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents numChartPoints As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkMinorGrid As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkGenerateSaveName As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents chkPflichtflder As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnOpenLogoPath As System.Windows.Forms.Button
    Friend WithEvents txtLogoPath As System.Windows.Forms.TextBox
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents panelAdress As System.Windows.Forms.Panel
    Friend WithEvents panelLogo As System.Windows.Forms.Panel
    Friend WithEvents txtAdress As System.Windows.Forms.TextBox
    Friend WithEvents rdbAdress As System.Windows.Forms.RadioButton
    Friend WithEvents rdbLogo As System.Windows.Forms.RadioButton
    Friend WithEvents rdbNothing As System.Windows.Forms.RadioButton
    Friend WithEvents rdbOptionalData As System.Windows.Forms.RadioButton
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents chkViewRiChart As CheckBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents GroupBoxFileSystem As GroupBox
    Friend WithEvents txtFilePath As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents GroupBoxSQL As GroupBox
    Friend WithEvents Label9 As Label
    Friend WithEvents cboArchiving As ComboBox
    Friend WithEvents TableLayoutPanelRegel As TableLayoutPanel
    Friend WithEvents Label2 As Label
    Friend WithEvents NumericUpDown1 As NumericUpDown
    Friend WithEvents Label10 As Label
End Class
