<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucStep4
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ucStep4))
        Me.btnBack = New System.Windows.Forms.Button()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblRiCurrent = New System.Windows.Forms.Label()
        Me.lblTime = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblCurrent = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblNennC = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblCutOf = New System.Windows.Forms.Label()
        Me.lblNennU = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblChemSys = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.chkNewWindow = New System.Windows.Forms.CheckBox()
        Me.lblH1 = New System.Windows.Forms.Label()
        Me.PanelRi = New System.Windows.Forms.Panel()
        Me.lblReturn = New System.Windows.Forms.Label()
        Me.TableLayoutPanel2 = New System.Windows.Forms.TableLayoutPanel()
        Me.txtRi = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lnkSaveAsFavorit = New System.Windows.Forms.LinkLabel()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.PanelRi.SuspendLayout()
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
        Me.btnNext.UseVisualStyleBackColor = False
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Label2, 0, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.lblRiCurrent, 1, 7)
        Me.TableLayoutPanel1.Controls.Add(Me.lblTime, 1, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.Label13, 0, 6)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCurrent, 1, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.Label11, 0, 5)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNennC, 1, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.Label9, 0, 4)
        Me.TableLayoutPanel1.Controls.Add(Me.lblCutOf, 1, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.lblNennU, 1, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.Label5, 0, 2)
        Me.TableLayoutPanel1.Controls.Add(Me.lblChemSys, 1, 1)
        Me.TableLayoutPanel1.Controls.Add(Me.Label7, 0, 3)
        Me.TableLayoutPanel1.Controls.Add(Me.Label3, 0, 1)
        Me.TableLayoutPanel1.GrowStyle = System.Windows.Forms.TableLayoutPanelGrowStyle.FixedSize
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.Name = "Label2"
        '
        'lblRiCurrent
        '
        Me.lblRiCurrent.Cursor = System.Windows.Forms.Cursors.Hand
        resources.ApplyResources(Me.lblRiCurrent, "lblRiCurrent")
        Me.lblRiCurrent.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblRiCurrent.Name = "lblRiCurrent"
        '
        'lblTime
        '
        resources.ApplyResources(Me.lblTime, "lblTime")
        Me.lblTime.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblTime.Name = "lblTime"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label13.Name = "Label13"
        '
        'lblCurrent
        '
        resources.ApplyResources(Me.lblCurrent, "lblCurrent")
        Me.lblCurrent.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblCurrent.Name = "lblCurrent"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label11.Name = "Label11"
        '
        'lblNennC
        '
        resources.ApplyResources(Me.lblNennC, "lblNennC")
        Me.lblNennC.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblNennC.Name = "lblNennC"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label9.Name = "Label9"
        '
        'lblCutOf
        '
        resources.ApplyResources(Me.lblCutOf, "lblCutOf")
        Me.lblCutOf.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblCutOf.Name = "lblCutOf"
        '
        'lblNennU
        '
        resources.ApplyResources(Me.lblNennU, "lblNennU")
        Me.lblNennU.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblNennU.Name = "lblNennU"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label5.Name = "Label5"
        '
        'lblChemSys
        '
        resources.ApplyResources(Me.lblChemSys, "lblChemSys")
        Me.lblChemSys.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblChemSys.Name = "lblChemSys"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label7.Name = "Label7"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label3.Name = "Label3"
        '
        'chkNewWindow
        '
        resources.ApplyResources(Me.chkNewWindow, "chkNewWindow")
        Me.chkNewWindow.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.chkNewWindow.Name = "chkNewWindow"
        Me.chkNewWindow.UseVisualStyleBackColor = True
        '
        'lblH1
        '
        resources.ApplyResources(Me.lblH1, "lblH1")
        Me.lblH1.ForeColor = System.Drawing.Color.LightSlateGray
        Me.lblH1.Name = "lblH1"
        '
        'PanelRi
        '
        Me.PanelRi.BackColor = System.Drawing.Color.Transparent
        Me.PanelRi.Controls.Add(Me.lblReturn)
        Me.PanelRi.Controls.Add(Me.TableLayoutPanel2)
        Me.PanelRi.Controls.Add(Me.Label6)
        resources.ApplyResources(Me.PanelRi, "PanelRi")
        Me.PanelRi.Name = "PanelRi"
        '
        'lblReturn
        '
        resources.ApplyResources(Me.lblReturn, "lblReturn")
        Me.lblReturn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblReturn.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblReturn.Name = "lblReturn"
        '
        'TableLayoutPanel2
        '
        resources.ApplyResources(Me.TableLayoutPanel2, "TableLayoutPanel2")
        Me.TableLayoutPanel2.Controls.Add(Me.txtRi, 1, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label1, 2, 0)
        Me.TableLayoutPanel2.Controls.Add(Me.Label4, 0, 0)
        Me.TableLayoutPanel2.Name = "TableLayoutPanel2"
        '
        'txtRi
        '
        Me.txtRi.BackColor = System.Drawing.Color.Silver
        resources.ApplyResources(Me.txtRi, "txtRi")
        Me.txtRi.Name = "txtRi"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.Color.Gainsboro
        Me.Label1.Name = "Label1"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.Color.Gainsboro
        Me.Label4.Name = "Label4"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.ForeColor = System.Drawing.Color.Silver
        Me.Label6.Name = "Label6"
        '
        'lnkSaveAsFavorit
        '
        Me.lnkSaveAsFavorit.LinkColor = System.Drawing.Color.White
        resources.ApplyResources(Me.lnkSaveAsFavorit, "lnkSaveAsFavorit")
        Me.lnkSaveAsFavorit.Name = "lnkSaveAsFavorit"
        Me.lnkSaveAsFavorit.TabStop = True
        '
        'ucStep4
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(46, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(83, Byte), Integer))
        Me.Controls.Add(Me.PanelRi)
        Me.Controls.Add(Me.lnkSaveAsFavorit)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.lblH1)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.chkNewWindow)
        Me.Name = "ucStep4"
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.PanelRi.ResumeLayout(False)
        Me.PanelRi.PerformLayout()
        Me.TableLayoutPanel2.ResumeLayout(False)
        Me.TableLayoutPanel2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents lblH1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblTime As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblCurrent As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents lblNennC As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents lblCutOf As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents lblNennU As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblChemSys As System.Windows.Forms.Label
    Friend WithEvents chkNewWindow As System.Windows.Forms.CheckBox
    Friend WithEvents lblRiCurrent As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents PanelRi As System.Windows.Forms.Panel
    Friend WithEvents lblReturn As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel2 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents txtRi As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lnkSaveAsFavorit As System.Windows.Forms.LinkLabel

End Class
