Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucStep3b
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
    Private components As IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(ucStep3b))
        Me.btnBack = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.lblH1 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtAkkuNo = New System.Windows.Forms.ComboBox()
        Me.txtAkku = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtProjekt = New System.Windows.Forms.ComboBox()
        Me.txtHersteller = New System.Windows.Forms.ComboBox()
        Me.txtKunde = New System.Windows.Forms.ComboBox()
        Me.txtReferenz = New System.Windows.Forms.ComboBox()
        Me.txtTester = New System.Windows.Forms.ComboBox()
        Me.txtInfo = New System.Windows.Forms.ComboBox()
        Me.chkRemember = New System.Windows.Forms.CheckBox()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TableLayoutPanel2.SuspendLayout()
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
        Me.btnNext.Tag = "1"
        Me.btnNext.UseVisualStyleBackColor = False
        '
        'lblH1
        '
        resources.ApplyResources(Me.lblH1, "lblH1")
        Me.lblH1.ForeColor = System.Drawing.Color.LightSlateGray
        Me.lblH1.Name = "lblH1"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.TableLayoutPanel2, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label13, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Label11, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label8, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label6, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label4, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label9, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtProjekt, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.txtHersteller, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.txtKunde, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.txtReferenz, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.txtTester, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.txtInfo, 1, 6)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.txtAkkuNo, 0, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.txtAkku, 1, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'txtAkkuNo
        '
        Me.txtAkkuNo.FormattingEnabled = True
        resources.ApplyResources(Me.txtAkkuNo, "txtAkkuNo")
        Me.txtAkkuNo.Name = "txtAkkuNo"
        '
        'txtAkku
        '
        resources.ApplyResources(Me.txtAkku, "txtAkku")
        Me.txtAkku.FormattingEnabled = True
        Me.txtAkku.Name = "txtAkku"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label13.Name = "Label13"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label11.Name = "Label11"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label8.Name = "Label8"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label6.Name = "Label6"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label4.Name = "Label4"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.Name = "Label2"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label9.Name = "Label9"
        '
        'txtProjekt
        '
        resources.ApplyResources(Me.txtProjekt, "txtProjekt")
        Me.txtProjekt.FormattingEnabled = True
        Me.txtProjekt.Name = "txtProjekt"
        '
        'txtHersteller
        '
        resources.ApplyResources(Me.txtHersteller, "txtHersteller")
        Me.txtHersteller.FormattingEnabled = True
        Me.txtHersteller.Name = "txtHersteller"
        '
        'txtKunde
        '
        resources.ApplyResources(Me.txtKunde, "txtKunde")
        Me.txtKunde.FormattingEnabled = True
        Me.txtKunde.Name = "txtKunde"
        '
        'txtReferenz
        '
        resources.ApplyResources(Me.txtReferenz, "txtReferenz")
        Me.txtReferenz.FormattingEnabled = True
        Me.txtReferenz.Name = "txtReferenz"
        '
        'txtTester
        '
        resources.ApplyResources(Me.txtTester, "txtTester")
        Me.txtTester.FormattingEnabled = True
        Me.txtTester.Name = "txtTester"
        '
        'txtInfo
        '
        resources.ApplyResources(Me.txtInfo, "txtInfo")
        Me.txtInfo.FormattingEnabled = True
        Me.txtInfo.Name = "txtInfo"
        '
        'chkRemember
        '
        resources.ApplyResources(Me.chkRemember, "chkRemember")
        Me.chkRemember.Name = "chkRemember"
        Me.chkRemember.UseVisualStyleBackColor = True
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        resources.ApplyResources(Me.ContextMenuStrip1, "ContextMenuStrip1")
        '
        'ucStep3b
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.Controls.Add(Me.chkRemember)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.lblH1)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnNext)
        Me.Name = "ucStep3b"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TableLayoutPanel1.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnBack As Button
    Friend WithEvents btnNext As Button
    Friend WithEvents lblH1 As Label
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents Label13 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents TableLayoutPanel2 As TableLayoutPanel
    Friend WithEvents chkRemember As CheckBox
    Friend WithEvents txtProjekt As ComboBox
    Friend WithEvents txtAkkuNo As ComboBox
    Friend WithEvents txtAkku As ComboBox
    Friend WithEvents txtHersteller As ComboBox
    Friend WithEvents txtKunde As ComboBox
    Friend WithEvents txtReferenz As ComboBox
    Friend WithEvents txtTester As ComboBox
    Friend WithEvents txtInfo As ComboBox
    Friend WithEvents ContextMenuStrip1 As ContextMenuStrip
End Class
