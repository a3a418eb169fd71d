' A settings dialog that loads saved options from the per-user application settings store into its
' controls and writes them back. Values are keyed by product name under the SETUP, ARCHIVE and
' LOGO sections. Some values are saved as soon as they change, and the others are saved when the
' form closes. Through the public field f it changes the main form's chart grid lines and logo
' picture live. The logo radio handler and the load routine use the same status codes 0 to 3 and
' the same panel visibility rules.
Imports System.Windows.Forms
Imports System.Windows.Forms.DataVisualization
Imports System.IO


Public Class frmSetup
    ''' <summary>
    ''' This is the main form whose chart areas 0 and 1 and picLogo are changed directly. It must be
    ''' assigned before the grid checkbox or logo picker is used, or those handlers fail on Nothing.
    ''' </summary>
    Public f As frmMain

    Private Sub btnSaveSQLconn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveSQLconn.Click

    End Sub

    Private Sub frmSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        GetFormSize(Me)

        ' Read settings and set initial Values or load Defaultvalues
        numChartPoints.Value = CDec(GetSetting(Application.ProductName, "SETUP", "MaxValues", 600))
        ' Saved values may be "True"/"False" strings written by ToString, or the 0/1 defaults.
        ' CBool accepts both forms.
        chkMinorGrid.Checked = CBool(GetSetting(Application.ProductName, "SETUP", "MinorGrid", 0))
        chkGenerateSaveName.Checked = CBool(GetSetting(Application.ProductName, "SETUP", "chkGenerateSaveName", 1))
        chkViewRiChart.Checked = (CBool(GetSetting(Application.ProductName, "SETUP", "chkViewRiChart", 0)))
        chkPflichtflder.Checked = (CBool(GetSetting(Application.ProductName, "SETUP", "Pflichtfelder", 0)))
        ' Setting SelectedIndex raises cboArchiving_SelectedIndexChanged, so the archive group
        ' boxes match the saved mode as soon as the form loads.
        cboArchiving.SelectedIndex = (CInt(GetSetting(Application.ProductName, "SETUP", "cboArchiving", 0)))
        ' Unlike most SETUP values, ab_prz is saved by NumericUpDown1_ValueChanged while the user
        ' edits, not on closing.
        NumericUpDown1.Value = (CDec(GetSetting(Application.ProductName, "ARCHIVE", "ab_prz", 0)))
        txtFilePath.Text = (GetSetting(Application.ProductName, "ARCHIVE", "Pfad", ""))


        ' Choose Startup Settings for AppLogo on Left
        Dim radioStatus As Short = CShort(GetSetting(Application.ProductName, "LOGO", "RadioStatus", 0))
        ' These codes match those written by rdbLogo_CheckedChanged: 0 nothing, 1 logo, 2 address,
        ' 3 optional data. Any other stored number also takes the last branch.
        Select Case radioStatus

            Case 0 'Nothing
                panelAdress.Visible = False
                panelLogo.Visible = False
                ' Checking this button raises rdbLogo_CheckedChanged, which saves status 0 again
                ' and repeats the panel settings.
                rdbNothing.Checked = True

            Case 1 'Logo
                panelAdress.Visible = False
                panelLogo.Visible = True
                ' Bildaktualisierung
                Dim imagePath As String = GetSetting(Application.ProductName, "LOGO", "Pfad", "logo.png")
                ' If the file is missing, the path box and picture stay empty instead of
                ' Image.FromFile throwing.
                If File.Exists(imagePath) Then
                    Me.txtLogoPath.Text = imagePath
                    Me.PictureBox1.Image = Image.FromFile(imagePath)
                End If
                rdbLogo.Checked = True

            Case 2 'Adresse
                txtAdress.Text = GetSetting(Application.ProductName, "LOGO", "Adress", "Sample Company" & vbNewLine & "Example Street 1" & vbNewLine & "00000 Sampletown") 'default text
                panelAdress.Visible = True
                panelLogo.Visible = False
                rdbAdress.Checked = True

            ' rdbOptionalData is not among the buttons rdbLogo_CheckedChanged handles, so checking
            ' it here triggers no save.
            Case Else 'Optionaldata
                txtAdress.Text = ""
                panelAdress.Visible = True
                panelLogo.Visible = False
                rdbOptionalData.Checked = True

        End Select

    End Sub

    Private Sub frmSetup_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        SaveSetting(Application.ProductName, "SETUP", "MaxValues", numChartPoints.Value.ToString)
        ' The chosen point count is also copied to the shared MaxChartPoints. Convert.ToInt16
        ' rounds a fractional decimal to the nearest whole number.
        MaxChartPoints = Convert.ToInt16(numChartPoints.Value)
        SaveSetting(Application.ProductName, "SETUP", "cboArchiving", cboArchiving.SelectedIndex)
        SaveSetting(Application.ProductName, "SETUP", "chkGenerateSaveName", chkGenerateSaveName.Checked.ToString)
        SaveSetting(Application.ProductName, "SETUP", "Pflichtfelder", chkPflichtflder.Checked.ToString)
        SaveSetting(Application.ProductName, "SETUP", "chkViewRiChart", chkViewRiChart.Checked.ToString)
        SaveFormSize(Me)
    End Sub

    Private Sub chkMinorGrid_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMinorGrid.CheckedChanged
        ' The Focused test lets only user clicks save and apply the change. When load sets Checked
        ' in code, nothing is written back and f is not touched.
        If chkMinorGrid.Focused Then
            SaveSetting(Application.ProductName, "SETUP", "MinorGrid", chkMinorGrid.Checked.ToString)
            ' Chart1 must have at least two chart areas. Both X and Y minor grids follow the one
            ' checkbox.
            f.Chart1.ChartAreas(0).AxisY.MinorGrid.Enabled = chkMinorGrid.Checked
            f.Chart1.ChartAreas(1).AxisY.MinorGrid.Enabled = chkMinorGrid.Checked
            f.Chart1.ChartAreas(0).AxisX.MinorGrid.Enabled = chkMinorGrid.Checked
            f.Chart1.ChartAreas(1).AxisX.MinorGrid.Enabled = chkMinorGrid.Checked
        End If
    End Sub

    Private Sub btnOpenLogoPath_Click(sender As Object, e As EventArgs) Handles btnOpenLogoPath.Click
        ' Show the dialog and get result.
        OpenFileDialog1.Filter = "Image PNG|*.png"
        ' Only OK stores the path. If the dialog is cancelled, the previous logo stays.
        If OpenFileDialog1.ShowDialog() = DialogResult.OK Then
            txtLogoPath.Text = OpenFileDialog1.FileName
            Me.PictureBox1.Image = Image.FromFile(txtLogoPath.Text)
            ' The image is loaded a second time, so the preview and the main form each hold their
            ' own Image object.
            f.picLogo.Image = Image.FromFile(txtLogoPath.Text)
            ' Speichern des Pfades
            SaveSetting(Application.ProductName, "LOGO", "Pfad", txtLogoPath.Text)
        End If
    End Sub

    ''' <summary>
    ''' The event fires both for the button being unchecked and for the one being checked, so the
    ''' handler tests the current Checked states rather than the sender. The Else branch is reached
    ''' when none of the three is checked, and it saves status 3.
    ''' </summary>
    Private Sub rdbLogo_CheckedChanged(sender As Object, e As EventArgs) Handles rdbAdress.CheckedChanged, rdbLogo.CheckedChanged, rdbNothing.CheckedChanged
        If rdbNothing.Checked Then
            SaveSetting(Application.ProductName, "LOGO", "RadioStatus", 0)
            panelAdress.Visible = False
            panelLogo.Visible = False

        ElseIf rdbLogo.Checked Then
            SaveSetting(Application.ProductName, "LOGO", "RadioStatus", 1)
            panelAdress.Visible = False
            panelLogo.Visible = True
            ' Bildaktualisierung
            Dim imagePath As String = GetSetting(Application.ProductName, "LOGO", "Pfad", "logo.png")
            If File.Exists(imagePath) Then
                Me.txtLogoPath.Text = imagePath
                Me.PictureBox1.Image = Image.FromFile(imagePath)

            End If

        ElseIf rdbAdress.Checked Then
            SaveSetting(Application.ProductName, "LOGO", "RadioStatus", 2)
            txtAdress.Text = GetSetting(Application.ProductName, "LOGO", "Adress", "Sample Company" & vbNewLine & "Example Street 1" & vbNewLine & "00000 Sampletown") 'default text
            panelAdress.Visible = True
            panelLogo.Visible = False

        Else
            SaveSetting(Application.ProductName, "LOGO", "RadioStatus", 3)
            txtAdress.Text = ""
            panelAdress.Visible = True
            panelLogo.Visible = False
            rdbOptionalData.Checked = True
        End If


    End Sub

    ''' <summary>
    ''' This handles both LostFocus and Leave, so a single exit from the box may save the trimmed
    ''' text twice.
    ''' </summary>
    Private Sub txtAdress_LostFocus(sender As Object, e As EventArgs) Handles txtAdress.LostFocus, txtAdress.Leave
        SaveSetting(Application.ProductName, "LOGO", "Adress", Trim(txtAdress.Text))


    End Sub

    ''' <summary>
    ''' The label works as the archive folder picker. Only OK saves the chosen path.
    ''' </summary>
    Private Sub Label8_Click(sender As Object, e As EventArgs) Handles Label8.Click
        Dim aFolderBrowserDialog As New FolderBrowserDialog
        aFolderBrowserDialog.ShowNewFolderButton = True
        If aFolderBrowserDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            Dim directory As String = aFolderBrowserDialog.SelectedPath
            txtFilePath.Text = directory
            SaveSetting(Application.ProductName, "ARCHIVE", "Pfad", directory)
        End If
    End Sub

    Private Sub cboArchiving_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboArchiving.SelectedIndexChanged
        ' Index 0 disables both groups and hides the rule table. Index 1 enables only the
        ' file-system group. Any higher index shows the rule table with both groups disabled.
        If cboArchiving.SelectedIndex = 0 Then
            GroupBoxFileSystem.Enabled = False
            GroupBoxSQL.Enabled = False
            TableLayoutPanelRegel.Visible = False
        ElseIf cboArchiving.SelectedIndex = 1 Then
            GroupBoxFileSystem.Enabled = True
            GroupBoxSQL.Enabled = False
            TableLayoutPanelRegel.Visible = True

        Else
            GroupBoxFileSystem.Enabled = False
            GroupBoxSQL.Enabled = False
            TableLayoutPanelRegel.Visible = True
        End If
    End Sub

    Private Sub NumericUpDown1_ValueChanged(sender As Object, e As EventArgs) Handles NumericUpDown1.ValueChanged
        ' As with the grid checkbox, only user edits are saved. The value set during load is not
        ' written back.
        If NumericUpDown1.Focused Then
            SaveSetting(Application.ProductName, "ARCHIVE", "ab_prz", NumericUpDown1.Value)
        End If
    End Sub

End Class
