<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucStep1
    Inherits System.Windows.Forms.UserControl

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucStep1))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblBattVoltage = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboCOM = New System.Windows.Forms.ComboBox()
        Me.lblOk = New System.Windows.Forms.Label()
        Me.btnTest = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblVoltage = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblAmpere = New System.Windows.Forms.Label()
        Me.lblWatt = New System.Windows.Forms.Label()
        Me.lblH1 = New System.Windows.Forms.Label()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.lblSys = New System.Windows.Forms.Label()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.lblSN = New System.Windows.Forms.Label()
        Me.lblDeviceName = New System.Windows.Forms.Label()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblOS = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lblBattVoltage, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Label1, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.cboCOM, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.lblOk, 2, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btnTest, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblVoltage, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblAmpere, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblWatt, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.ProgressBar1, 0, 1)
        Me.TableLayoutPanel1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label5.Name = "Label5"
        '
        'lblBattVoltage
        '
        resources.ApplyResources(Me.lblBattVoltage, "lblBattVoltage")
        Me.lblBattVoltage.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblBattVoltage.Name = "lblBattVoltage"
        Me.lblBattVoltage.Tag = "0"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label1.Name = "Label1"
        '
        'cboCOM
        '
        resources.ApplyResources(Me.cboCOM, "cboCOM")
        Me.cboCOM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboCOM.FormattingEnabled = True
        Me.cboCOM.Name = "cboCOM"
        '
        'lblOk
        '
        resources.ApplyResources(Me.lblOk, "lblOk")
        Me.lblOk.Name = "lblOk"
        '
        'btnTest
        '
        resources.ApplyResources(Me.btnTest, "btnTest")
        Me.btnTest.Name = "btnTest"
        Me.ToolTip1.SetToolTip(Me.btnTest, resources.GetString("btnTest.ToolTip"))
        Me.btnTest.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.Name = "Label2"
        '
        'lblVoltage
        '
        resources.ApplyResources(Me.lblVoltage, "lblVoltage")
        Me.lblVoltage.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblVoltage.Name = "lblVoltage"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label4.Name = "Label4"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label6.Name = "Label6"
        '
        'lblAmpere
        '
        resources.ApplyResources(Me.lblAmpere, "lblAmpere")
        Me.lblAmpere.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblAmpere.Name = "lblAmpere"
        '
        'lblWatt
        '
        resources.ApplyResources(Me.lblWatt, "lblWatt")
        Me.lblWatt.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblWatt.Name = "lblWatt"
        '
        'lblH1
        '
        resources.ApplyResources(Me.lblH1, "lblH1")
        Me.lblH1.ForeColor = System.Drawing.Color.LightSlateGray
        Me.lblH1.Name = "lblH1"
        '
        'btnNext
        '
        Me.btnNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(27, Byte), Integer), CType(CType(38, Byte), Integer), CType(CType(49, Byte), Integer))
        resources.ApplyResources(Me.btnNext, "btnNext")
        Me.btnNext.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.btnNext.Name = "btnNext"
        Me.btnNext.UseVisualStyleBackColor = False
        '
        'lblSys
        '
        resources.ApplyResources(Me.lblSys, "lblSys")
        Me.lblSys.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSys.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblSys.Name = "lblSys"
        Me.ToolTip1.SetToolTip(Me.lblSys, resources.GetString("lblSys.ToolTip"))
        '
        'SerialPort1
        '
        '
        'lblSN
        '
        resources.ApplyResources(Me.lblSN, "lblSN")
        Me.lblSN.Name = "lblSN"
        '
        'lblDeviceName
        '
        resources.ApplyResources(Me.lblDeviceName, "lblDeviceName")
        Me.lblDeviceName.Name = "lblDeviceName"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'lblOS
        '
        resources.ApplyResources(Me.lblOS, "lblOS")
        Me.lblOS.Name = "lblOS"
        '
        'ProgressBar1
        '
        resources.ApplyResources(Me.ProgressBar1, "ProgressBar1")
        Me.ProgressBar1.Maximum = 10
        Me.ProgressBar1.Name = "ProgressBar1"
        '
        'ucStep1
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.Controls.Add(Me.lblOS)
        Me.Controls.Add(Me.lblDeviceName)
        Me.Controls.Add(Me.lblSN)
        Me.Controls.Add(Me.lblSys)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.lblH1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Name = "ucStep1"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnTest As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblVoltage As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblWatt As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lblAmpere As System.Windows.Forms.Label
    Friend WithEvents lblH1 As System.Windows.Forms.Label
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents lblSys As System.Windows.Forms.Label
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents cboCOM As System.Windows.Forms.ComboBox
    Friend WithEvents lblOk As System.Windows.Forms.Label
    Friend WithEvents lblSN As System.Windows.Forms.Label
    Friend WithEvents lblDeviceName As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblBattVoltage As System.Windows.Forms.Label
    Friend WithEvents lblOS As System.Windows.Forms.Label
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar

End Class
