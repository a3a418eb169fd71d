<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSaveAsFavorit
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.txtFavName = New System.Windows.Forms.TextBox()
        Me.lblFavName = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnSave
        '
        Me.btnSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSave.Location = New System.Drawing.Point(294, 124)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(141, 42)
        Me.btnSave.TabIndex = 0
        Me.btnSave.Text = "speichern"
        Me.btnSave.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.Location = New System.Drawing.Point(132, 124)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(141, 42)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "abbrechen"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'txtFavName
        '
        Me.txtFavName.Location = New System.Drawing.Point(33, 69)
        Me.txtFavName.Name = "txtFavName"
        Me.txtFavName.Size = New System.Drawing.Size(400, 26)
        Me.txtFavName.TabIndex = 2
        '
        'lblFavName
        '
        Me.lblFavName.AutoSize = True
        Me.lblFavName.Location = New System.Drawing.Point(33, 43)
        Me.lblFavName.Name = "lblFavName"
        Me.lblFavName.Size = New System.Drawing.Size(176, 20)
        Me.lblFavName.TabIndex = 3
        Me.lblFavName.Text = "Favoriten Bezeichnung:"
        '
        'frmSaveAsFavorit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(465, 198)
        Me.Controls.Add(Me.lblFavName)
        Me.Controls.Add(Me.txtFavName)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.Name = "frmSaveAsFavorit"
        Me.Text = "frmSaveAsFavorit"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtFavName As System.Windows.Forms.TextBox
    Friend WithEvents lblFavName As System.Windows.Forms.Label
End Class
