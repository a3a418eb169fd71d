' Collects discharge settings, checks them and writes them into clsDat, then calls Load_Step3b to
' go on; Back calls Load_Step2 instead. In constant mode a preset radio button copies its Tag, in
' amperes, into txtAmpere, and berechne_Entladezeit_Konstant turns that current and Bat_NennC into
' a duration. In custom mode the stages live in the DataSet ds2, which is bound to DataGridView1
' through a BindingSource and read from or written to XML files. Editing a cell fills in the stage
' number, a default cut-off and the stage's mAh; Berechne_GesamtWerte then refreshes the totals,
' which btnNext_Click reads back from label Tags. Checkbox states are kept with
' SaveSetting/GetSetting under "SETUP", and Load_Favorit restores a whole configuration from a
' favourites file.
Imports System.Text
Imports System.IO
Imports System.Math
Imports System.Xml

Public Class ucStep3

    ''' <summary>
    ''' Set from outside this class; every handler that moves between steps or writes clsDat goes
    ''' through it.
    ''' </summary>
    Public fN As frmNew

    Dim customRi As Boolean = False

    ''' <summary>
    ''' Because of On Error Resume Next, a control that fails to take its colour is skipped and the
    ''' rest are still coloured.
    ''' </summary>
    Private Sub Load_FarbSchema()
        On Error Resume Next
        Me.BackColor = Farbschema.FormPanelMainCol
        Panel1.BackColor = Farbschema.FormPanelMainCol
        Panel2.BackColor = Farbschema.FormPanelMainCol
        Panel_ab_Version7.BackColor = Farbschema.FormPanelMainCol

        btnNext.BackColor = Farbschema.ButtonBgColNext
        btnNext.ForeColor = Farbschema.ButtonTextColNext
        btnBack.BackColor = Farbschema.ButtonBgColBack
        btnBack.ForeColor = Farbschema.ButtonTextColBack

        lblH1.ForeColor = Farbschema.FontCaptionCol
        chkBenutzerdefiniert.ForeColor = Farbschema.FontCaptionCol
        lblLoad.ForeColor = Farbschema.FontCaptionCol
        lblSave.ForeColor = Farbschema.FontCaptionCol

        Label1.ForeColor = Farbschema.FontValueCol
        Label2.ForeColor = Farbschema.FontValueCol
        Label4.ForeColor = Farbschema.FontValueCol
        Label3.ForeColor = Farbschema.FontValueCol
        Label5.ForeColor = Farbschema.FontValueCol
        Label6.ForeColor = Farbschema.FontValueCol
        Label7.ForeColor = Farbschema.FontValueCol
        lblMaxA.ForeColor = Farbschema.FontValueCol
        rdb_05C.ForeColor = Farbschema.FontValueCol
        rdb_1C.ForeColor = Farbschema.FontValueCol
        rdb_2C.ForeColor = Farbschema.FontValueCol
        rdb_Custom.ForeColor = Farbschema.FontValueCol
        rdb_Max.ForeColor = Farbschema.FontValueCol
        lblCap_DischargeTime.ForeColor = Farbschema.FontValueCol
        lblVal_DischargeTime.ForeColor = Farbschema.FontValueCol
        lblCap_CalculatMAH.ForeColor = Farbschema.FontValueCol
        lblVal_mAh.ForeColor = Farbschema.FontValueCol
        lblVal_DischargeTimeKonstant.ForeColor = Farbschema.FontValueCol
        chkStandard.ForeColor = Farbschema.FontValueCol
        txtAbschaltU1.BackColor = Farbschema.txtBoxBgCol
        txtAbschaltU1.ForeColor = Farbschema.txtBoxFontCol

        txtAmpere.BackColor = Farbschema.txtBoxBgCol
        txtAmpere.ForeColor = Farbschema.txtBoxFontCol

        numRampe.BackColor = Farbschema.txtBoxBgCol
        chkPre_Charge.ForeColor = Farbschema.FontValueCol
        ' Moves the checkbox to the same far-off x-position that the panels use when they are
        ' swapped out. Its Visible flag is not changed here, so the Visible check in btnNext_Click
        ' still depends on ucStep3_Load.
        chkPre_Charge.Location = New Point(1000, 3500)

    End Sub


    ''' <summary>
    ''' Goes back without copying anything from this page into clsDat.
    ''' </summary>
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        On Error Resume Next
        fN.Load_Step2(False)
    End Sub

    ''' <summary>
    ''' Each branch writes a complete set of clsDat fields before the shared call to Load_Step3b. A
    ''' failed check exits early, so the step does not advance.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        On Error Resume Next

        If chkBenutzerdefiniert.Checked Then
            ' A count of 0 or less after subtracting the new-row placeholder (a cleared grid has
            ' none) means no stages; Next then does nothing and shows no message.
            If (DataGridView1.Rows.Count - 1) <= 0 Then Exit Sub
            If Not isDataGridViewComplete() Then
                MsgBox("Bitte füllen Sie die Stufen vollständig aus!")
                Exit Sub
            End If
            If chkStandard.Checked Then
                ' When Standard is checked, the grid overwrites the standard profile.
                ' Init_DatagridView later loads that file in full, without dropping its first row.
                Dim wp As String = Application.StartupPath & "\steps-standard.xml"
                ds2.WriteXml(wp)

            End If

            fN.frmM.clsDat.with_PreCharge = True
            fN.frmM.clsDat.Rampe_Sekunden = 0

            fN.frmM.clsDat.Mess_Art = CTyp_Messart.Programm_Entladung

            ' SetEntladestufen fills ArrListStufen and the first stage's cut-off before the
            ' program string is built from the stages.
            SetEntladestufen()
            fN.frmM.clsDat.Discharge_Current = 0
            ' The Tag holds the total seconds written by Berechne_GesamtWerte. If totals were
            ' never computed, the Tag is Nothing and CLng gives 0.
            fN.frmM.clsDat.Discharge_Time = CLng(lblVal_DischargeTime.Tag)
            fN.frmM.clsDat.Prog_String = fN.frmM.Get_StufenToString
        Else
            If Not IsNumeric(txtAmpere.Text) Then
                MsgBox("Geben Sie einen Entladestrom ein!")
                txtAmpere.Focus()
                Exit Sub
            End If
            If Not IsNumeric(txtAbschaltU1.Text) Then
                MsgBox("Geben Sie die Abschaltspannung ein!")
                txtAbschaltU1.Focus()
                Exit Sub
            End If

            ' numRampe.Value is always numeric, so in practice the ramp is zeroed only when the
            ' version panel is hidden. ucStep3_Load shows that panel only when AD60_OS > 7.
            If Not IsNumeric(numRampe.Value) Or Not Panel_ab_Version7.Visible Then
                numRampe.Value = 0
            End If
            ' Pre-charge is cleared whenever its checkbox is not shown, for the same version
            ' reason.
            If Not chkPre_Charge.Visible Then
                chkPre_Charge.CheckState = CheckState.Unchecked
            End If
            fN.frmM.clsDat.cutOffAfter_Minuten = Convert.ToInt16(numCutOffAfterMinutes.Value)
            fN.frmM.clsDat.Prog_String = txtAmpere.Text
            fN.frmM.clsDat.Discharge_Current = txtAmpere.Text
            ' This Tag holds the seconds computed by berechne_Entladezeit_Konstant for the current
            ' txtAmpere value.
            fN.frmM.clsDat.Discharge_Time = CLng(lblVal_DischargeTimeKonstant.Tag)
            fN.frmM.clsDat.Discharge_CutOfU = txtAbschaltU1.Text
            fN.frmM.clsDat.Mess_Art = CTyp_Messart.Konstant_Entladung
            fN.frmM.clsDat.Rampe_Sekunden = Convert.ToInt16(numRampe.Value)
            ' A CheckState is passed on here, where the custom branch passes True. Checked is 1
            ' and Unchecked is 0.
            fN.frmM.clsDat.with_PreCharge = chkPre_Charge.CheckState
        End If
        fN.Load_Step3b(False)
    End Sub

    ''' <summary>
    ''' Each preset button locks txtAmpere and puts its own Tag into it. That text change reaches
    ''' txtAmpere_TextChanged, which does nothing unless Custom is checked, so the duration is
    ''' recomputed here instead.
    ''' </summary>
    Private Sub rdb_05C_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_05C.CheckedChanged
        On Error Resume Next
        If rdb_05C.Checked Then
            txtAmpere.Enabled = False
            txtAmpere.Text = rdb_05C.Tag
            berechne_Entladezeit_Konstant()

        End If
    End Sub

    Private Sub rdb_1C_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_1C.CheckedChanged
        On Error Resume Next
        If rdb_1C.Checked Then
            txtAmpere.Enabled = False
            txtAmpere.Text = rdb_1C.Tag
            berechne_Entladezeit_Konstant()
        End If
    End Sub

    Private Sub rdb_2C_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_2C.CheckedChanged
        On Error Resume Next
        If rdb_2C.Checked Then
            txtAmpere.Enabled = False
            txtAmpere.Text = rdb_2C.Tag
            berechne_Entladezeit_Konstant()
        End If
    End Sub

    Private Sub rdb_Max_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_Max.CheckedChanged
        On Error Resume Next
        If rdb_Max.Checked Then
            txtAmpere.Enabled = False
            txtAmpere.Text = rdb_Max.Tag
            berechne_Entladezeit_Konstant()
        End If
    End Sub

    ''' <summary>
    ''' Custom unlocks the box for typing. From then on, txtAmpere_TextChanged clamps each value and
    ''' recomputes the duration.
    ''' </summary>
    Private Sub rdb_Custom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdb_Custom.CheckedChanged
        On Error Resume Next
        If rdb_Custom.Checked Then
            txtAmpere.Enabled = True
            txtAmpere.Text = rdb_Custom.Tag
            berechne_Entladezeit_Konstant()
        End If
    End Sub

    ''' <summary>
    ''' Values above the Max button's Tag are replaced by that Tag. Setting Text re-enters this
    ''' handler once, now at the maximum, so the loop stops there. For example, with a Max Tag of
    ''' 20, typing 25 turns the box into 20. Non-numeric text is left as it is and the duration is
    ''' not updated.
    ''' </summary>
    Private Sub txtAmpere_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtAmpere.TextChanged
        On Error Resume Next
        If rdb_Custom.Checked Then
            If IsNumeric(txtAmpere.Text) Then
                If CDbl(txtAmpere.Text) > CDbl(rdb_Max.Tag) Then
                    txtAmpere.Text = rdb_Max.Tag
                End If
                berechne_Entladezeit_Konstant()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores 0 or 1 under "CustomSteps". Checked puts Panel2 in view at x=10 and parks Panel1 at
    ''' x=1000; unchecked reverses this. The restore in frmSteps_Load fires this handler whenever
    ''' the saved value differs from the current one.
    ''' </summary>
    Private Sub chkBenutzerdefiniert_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBenutzerdefiniert.CheckedChanged
        On Error Resume Next
        SaveSetting(Application.ProductName, "SETUP", "CustomSteps", chkBenutzerdefiniert.CheckState)

        If chkBenutzerdefiniert.Checked Then
            Panel1.Location = New Point(1000, 35)
            Panel2.Location = New Point(10, 35)
        Else
            Panel1.Location = New Point(10, 35)
            Panel2.Location = New Point(1000, 35)
        End If

    End Sub

    Private Sub setze_erste_Entladestufe()
        ds2 = New DataSet
        Dim bs As New BindingSource

        bs.DataSource = ds2.Tables(0)
        DataGridView1.DataSource = bs

    End Sub
    ''' <summary>
    ''' The amperes are scaled to mA, and seconds = Bat_NennC / mA × 3600. For example, 2000 with 1
    ''' A gives 2000/1000×3600 = 7200 s, shown as "120 Min.". A zero current makes the division or
    ''' the Long conversion fail; that statement is skipped, s stays 0, and the label shows "0
    ''' Sek.".
    ''' </summary>
    Private Sub berechne_Entladezeit_Konstant()
        On Error Resume Next
        Dim mA As Integer = txtAmpere.Text * 1000
        Dim s As Long = fN.frmM.clsDat.Bat_NennC / mA * 60 * 60
        lblVal_DischargeTimeKonstant.Tag = s
        ' Above 120 s the label shows whole minutes, truncated, so 150 s shows as "2 Min.".
        ' Otherwise it shows seconds.
        If s > 120 Then
            lblVal_DischargeTimeKonstant.Text = Int(s / 60) & " Min."
        Else
            lblVal_DischargeTimeKonstant.Text = s & " Sek."
        End If

    End Sub

    ''' <summary>
    ''' Puts Panel1 in view by default. The version-dependent controls are only ever made visible
    ''' here, never hidden.
    ''' </summary>
    Private Sub ucStep3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Panel1.Location = New Point(10, 35)
        Panel2.Location = New Point(1000, 35)
        If AD60_OS > 7 Then Panel_ab_Version7.Visible = True : chkPre_Charge.Visible = True

    End Sub

    ''' <summary>
    ''' A new Class_Texteingabepruefung is created for each key, and the key code, box and event
    ''' args are handed to its KeyPress_dbl_Zahlen.
    ''' </summary>
    Private Sub txtAmpere_KeyPress(ByVal sender As Object,
   ByVal e As System.Windows.Forms.KeyPressEventArgs) _
   Handles txtAmpere.KeyPress
        Dim ascii As Short = Asc(e.KeyChar)
        With (New Class_Texteingabepruefung)
            .KeyPress_dbl_Zahlen(ascii, txtAmpere, e)
        End With

    End Sub


    Private Sub txtAbschaltU_KeyPress(ByVal sender As Object,
   ByVal e As System.Windows.Forms.KeyPressEventArgs) _
   Handles txtAbschaltU1.KeyPress

        Dim ascii As Short = Asc(e.KeyChar)
        With (New Class_Texteingabepruefung)
            .KeyPress_dbl_Zahlen(ascii, txtAbschaltU1, e)
        End With

    End Sub

#Region "Datagrid"

    ''' <summary>
    ''' The stage duplication handler points this at ds2's first table, so from then on it is the
    ''' same table the grid shows.
    ''' </summary>
    Private gTable As New DataTable("Steps")
    ''' <summary>
    ''' The current step table. It is replaced with a new DataSet each time a step file is loaded
    ''' and is Nothing until one is.
    ''' </summary>
    Private ds2 As DataSet

    ''' <summary>
    ''' Registered once in Init_DatagridView. DirectCast assumes the editing control of every column
    ''' is a TextBox.
    ''' </summary>
    Private Sub Dgv_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs)
        Dim tb As TextBox = DirectCast(e.Control, TextBox)

        RemoveHandler tb.KeyPress, AddressOf Tb_KeyPress
        AddHandler tb.KeyPress, AddressOf Tb_KeyPress


        'handle events here for columns/datagridview
        'ansonsten mehrfache Aufrufe der Funktionen, bei Bearbeitung von Zellen
    End Sub

    ''' <summary>
    ''' Column 1 (seconds) and column 2 (mA) accept only digits. Column 4 (cut-off) also accepts a
    ''' comma as the decimal sign. Backspace always passes, and columns 0 and 3 are read-only, so
    ''' they never reach this filter.
    ''' </summary>
    Private Sub Tb_KeyPress(ByVal sender As Object, _
                            ByVal e As KeyPressEventArgs)
        On Error Resume Next
        If Not e.KeyChar = vbBack Then
            Select Case DataGridView1.CurrentCell.ColumnIndex
                Case 1, 2
                    If Not Char.IsDigit(e.KeyChar) Then e.Handled = True
                Case 4
                    If Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = ",") Then e.Handled = True
            End Select
        End If
    End Sub

    Private rowChange As Boolean = False

    Private Sub DataGridView1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DataGridView1.KeyUp

        On Error Resume Next
        Dim rowIndex As Integer = DataGridView1.CurrentCellAddress.Y
        If rowIndex = 0 Then Exit Sub
        If e.KeyCode = Keys.Delete And DataGridView1.Rows.Count > 1 Then
            Cursor = Cursors.WaitCursor
            e.Handled = True
            Dim stufe As Short = DataGridView1.Rows(rowIndex).Cells(0).Value

            Cursor = Cursors.Default

        End If

    End Sub

    ''' <summary>
    ''' Rows run only to RowCount - 2, leaving out the new-row placeholder. A row whose stage cell
    ''' is not numeric is skipped entirely. Every other row needs numeric seconds, mA and cut-off.
    ''' The computed mAh column is not checked.
    ''' </summary>
    Private Function isDataGridViewComplete() As Boolean
        On Error Resume Next
        isDataGridViewComplete = True

        Dim i As Short = 0
        For i = 0 To DataGridView1.RowCount - 2
            Dim strStufe As String = "" & DataGridView1.Rows(i).Cells(0).Value

            If IsNumeric(strStufe) Then
                Dim strSekunden As String = "" & DataGridView1.Rows(i).Cells(1).Value
                Dim strMA As String = "" & DataGridView1.Rows(i).Cells(2).Value
                Dim strCutOff As String = "" & DataGridView1.Rows(i).Cells(4).Value
                If Not IsNumeric(strSekunden) Then isDataGridViewComplete = False
                If Not IsNumeric(strMA) Then isDataGridViewComplete = False
                If Not IsNumeric(strCutOff) Then isDataGridViewComplete = False
            End If
        Next
    End Function

    ''' <summary>
    ''' Called only after isDataGridViewComplete has passed. Each stage gets its own seconds plus a
    ''' running total; for example, stages of 60, 120 and 30 s pass 60, 180 and 210 as the fourth
    ''' argument. Only the first row sets Discharge_CutOfU.
    ''' </summary>
    Private Sub SetEntladestufen()
        On Error Resume Next

        Dim lst As New ArrayList
        Dim Sekundenges As Long = 0
        Dim i As Short = 0

        For i = 0 To DataGridView1.RowCount - 2
            Dim strSekunden As String = "" & DataGridView1.Rows(i).Cells(1).Value
            Sekundenges = Sekundenges + strSekunden
            Dim strMA As String = "" & DataGridView1.Rows(i).Cells(2).Value
            Dim strCutOff As String = "" & DataGridView1.Rows(i).Cells(4).Value
            Dim Programmablauf As New arrProgrammAblauf(strSekunden, strCutOff, strMA, Sekundenges, CTyp_StufeEntlLadung.Entladen)
            lst.Add(Programmablauf)
            If i = 0 Then
                fN.frmM.clsDat.Discharge_CutOfU = strCutOff
            End If
        Next
        fN.frmM.clsDat.ArrListStufen = lst
    End Sub

    ''' <summary>
    ''' Unlike the other loops, this one includes the placeholder row. Its empty cells fail
    ''' IsNumeric and are skipped. For example, rows (60 s, 17 mAh, 11,1 V) and (120 s, 33 mAh, 10,5
    ''' V) give 00:03:00, 50 and a cut-off of 10,5.
    ''' </summary>
    Private Sub Berechne_GesamtWerte()
        On Error Resume Next
        Dim GesamtSekunden As Integer = 0
        Dim GesamtmAh As Integer = 0
        ' The start value for the minimum search. If no row has a numeric cut-off, 1000000 itself
        ' is written to Discharge_CutOfU.
        Dim CutOffU As Double = 1000000

        Dim i As Short = 0
        For i = 0 To DataGridView1.RowCount - 1
            Dim strSekunden As String = "" & DataGridView1.Rows(i).Cells(1).Value
            Dim strMA As String = "" & DataGridView1.Rows(i).Cells(2).Value
            Dim strMAh As String = "" & DataGridView1.Rows(i).Cells(3).Value
            Dim strCutOff As String = "" & DataGridView1.Rows(i).Cells(4).Value

            If IsNumeric(strSekunden) And IsNumeric(strMA) Then
                GesamtSekunden = GesamtSekunden + Int(strSekunden)
                ' The mAh column is summed as it stands. An empty mAh cell makes Int fail, and
                ' that addition is skipped.
                GesamtmAh = GesamtmAh + Int(strMAh)
                Addiere_MessGesKap(strSekunden, strMA)
            End If
            If IsNumeric(strCutOff) Then
                If CDbl(strCutOff) < CutOffU Then CutOffU = CDbl(strCutOff)

            End If
        Next
        ' The Tag carries the raw seconds, which btnNext_Click uses; the Text is only the
        ' formatted display.
        lblVal_DischargeTime.Tag = GesamtSekunden
        lblVal_DischargeTime.Text = Show_Zeit(GesamtSekunden)
        lblVal_mAh.Text = "" & GesamtmAh & " mA"
        lblVal_mAh.Tag = GesamtmAh

        fN.frmM.clsDat.Discharge_CutOfU = CutOffU
        fN.frmM.clsDat.Discharge_Time = GesamtSekunden

    End Sub
    Private messGesKap As Integer = 0

    ''' <summary>
    ''' The loop runs once for each second of the stage and adds mA/3600 each time. Unlike the rest
    ''' of the class, an error here is shown in a message box.
    ''' </summary>
    Private Sub Addiere_MessGesKap(ByVal sekunden As Integer, ByVal mA As Integer)
        Try
            For i As Integer = 1 To sekunden
                messGesKap = messGesKap + mA / 3600
            Next
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation)
        End Try

    End Sub

    ''' <summary>
    ''' The stage number is taken from e.RowIndex + 1, while the values are read and written on the
    ''' row of the current cell.
    ''' </summary>
    Private Sub DataGridView1_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellEndEdit

        On Error Resume Next

        Dim stufe As Long = e.RowIndex + 1
        Dim zeile As Integer = DataGridView1.CurrentCellAddress.Y
        Dim SekundenAlt As Object = "" & DataGridView1.Rows(zeile).Cells(1).Value
        Dim mA_Alt As Object = "" & DataGridView1.Rows(zeile).Cells(2).Value
        Dim CutOff_Alt As Object = "" & DataGridView1.Rows(zeile).Cells(4).Value

        DataGridView1.Rows(zeile).Cells(0).Value = stufe

        ' An empty, non-numeric or zero cut-off is replaced with Cell_CutOfU × Cell_Seriell,
        ' rounded to one decimal. For example, 3 × 4 gives 12.0, written with the current
        ' culture's decimal sign.
        If Not IsNumeric(CutOff_Alt) Then
            CutOff_Alt = FormatNumber(fN.frmM.clsDat.Cell_CutOfU * fN.frmM.clsDat.Cell_Seriell, 1)
            DataGridView1.Rows(zeile).Cells(4).Value = CutOff_Alt
        ElseIf CutOff_Alt = 0 Then
            CutOff_Alt = FormatNumber(fN.frmM.clsDat.Cell_CutOfU * fN.frmM.clsDat.Cell_Seriell, 1)
            DataGridView1.Rows(zeile).Cells(4).Value = CutOff_Alt
        End If


        If IsNumeric(SekundenAlt) And IsNumeric(mA_Alt) Then
            ' The current is capped at the Max button's Tag, truncated by Int. A Tag of 7.5 turns
            ' an entry of 9000 mA into 7000.
            If Int(mA_Alt) / 1000 > Int(rdb_Max.Tag) Then
                mA_Alt = Int(rdb_Max.Tag) * 1000
                DataGridView1.Rows(zeile).Cells(2).Value = mA_Alt
            End If
            ' Too long a stage is cut to 99999, and the method leaves before its mAh and the
            ' totals are recomputed.
            If Int(SekundenAlt) > 99999 Then
                MsgBox("Die maximale Stufenlänge beträgt 99999 Sekunden!", MsgBoxStyle.Exclamation)
                DataGridView1.Rows(zeile).Cells(1).Value = "99999"

                Exit Sub
            End If

            ' mAh = mA/3600 × seconds, with the fraction dropped. For example, 1000 mA for 1800 s
            ' gives 500.
            DataGridView1.Rows(zeile).Cells(3).Value = Int(mA_Alt / 3600 * SekundenAlt)

            Call Addiere_MessGesKap(SekundenAlt, mA_Alt)

            Berechne_GesamtWerte()
        End If


    End Sub

    ''' <summary>
    ''' chkStandard is restored before Init_DatagridView because that checkbox decides which step
    ''' file is loaded. Each restore that changes a state fires that checkbox's handler.
    ''' </summary>
    Private Sub frmSteps_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Load_FarbSchema()
        chkBenutzerdefiniert.CheckState = GetSetting(Application.ProductName, "SETUP", "CustomSteps", 0)
        chkStandard.CheckState = GetSetting(Application.ProductName, "SETUP", "StandardProfile", 0)
        chkPre_Charge.CheckState = GetSetting(Application.ProductName, "SETUP", "chkPre_ChargeOFF", 0)
        Call Init_DatagridView()

    End Sub

    ''' <summary>
    ''' Columns are cleared first, so the columns come from the schema of the file that is read. If
    ''' neither file exists, no data is bound.
    ''' </summary>
    Private Sub Init_DatagridView()
        On Error Resume Next
        DataGridView1.Columns.Clear()
        Dim wp As String = Application.StartupPath & "\step-ri0.xml"
        If chkStandard.Checked Then wp = Application.StartupPath & "\steps-standard.xml"

        If File.Exists(wp) Then
            ds2 = New DataSet

            Dim bs As New BindingSource

            ds2.ReadXml(wp)
            bs.DataSource = ds2.Tables(0)
            DataGridView1.DataSource = bs
            ' Totals are computed after the first row is removed, so they count only the stages
            ' the grid shows.
            If Not chkStandard.Checked Then bs.RemoveAt(0)
            Call Berechne_GesamtWerte()


        End If
        With DataGridView1
            .BackgroundColor = Me.BackColor
            .RowsDefaultCellStyle.BackColor = Me.BackColor
            .RowsDefaultCellStyle.ForeColor = lblH1.ForeColor
            .RowHeadersVisible = True
            .RowHeadersWidth = 15
            .AllowUserToDeleteRows = False
            .AllowUserToOrderColumns = False
            .RowHeadersVisible = False
        End With

        ' Column 0 (stage) and column 3 (mAh) are read-only because CellEndEdit fills them.
        ' Columns 1, 2 and 4 hold seconds, mA and cut-off.
        DataGridView1.Columns(0).Width = 40
        DataGridView1.Columns(0).ReadOnly = True
        DataGridView1.Columns(1).Width = 60
        DataGridView1.Columns(2).Width = 55
        DataGridView1.Columns(3).Width = 50
        DataGridView1.Columns(4).Width = 55
        DataGridView1.Columns(3).ReadOnly = True
        DataGridView1.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.DisplayedCells
        ' Init_DatagridView runs from frmSteps_Load, so this handler is added once per load of the
        ' control.
        AddHandler DataGridView1.EditingControlShowing, AddressOf Dgv_EditingControlShowing

    End Sub
    Private Function Show_Zeit(ByVal Sekunden As Long) As String
        ' There are 10,000,000 ticks per second. The hours run on past a day, so 90061 s shows
        ' as 25:01:01.
        Dim ts As New TimeSpan(Sekunden * 10000000)
        ' Int floors the fractional TotalHours, while Minutes and Seconds are the parts within the
        ' hour. For example, 3661 s gives 01:01:01.
        Dim strH As String = Int(ts.TotalHours)
        Dim strM As String = ts.Minutes
        Dim strS As String = ts.Seconds
        Return (strH.PadLeft(2, "0") & ":" & strM.PadLeft(2, "0") & ":" & strS.PadLeft(2, "0"))

    End Function

    Private Sub lblSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblSave.Click

        Dim objfile As New SaveFileDialog
        ' Both filter choices write the same DataSet XML; only the extension differs.
        objfile.Filter = "XML|*.xml|schema|*.sc"
        objfile.ShowDialog()

        ' A cancelled dialog leaves FileName empty, and nothing is written; nor is it without a
        ' step table, when no step file was there to load.
        If objfile.FileName <> "" And ds2 IsNot Nothing Then

            ds2.WriteXml(objfile.FileName)

        End If

    End Sub
    ''' <summary>
    ''' Writes the step table to a path given by the caller. A favourite's step-file entry, read by
    ''' Load_Favorit, can name such a file.
    ''' </summary>
    Public Sub SaveGridAS_Favorit(ByVal pfad As String)
        ds2.WriteXml(pfad)

    End Sub

    ''' <summary>
    ''' The grid is emptied before the new file is bound. The whole file is shown, first row
    ''' included, unlike the non-standard file in Init_DatagridView.
    ''' </summary>
    Private Sub lblLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblLoad.Click

        OpenFileDialog1.Filter = "XML|*.xml|schema|*.sc"
        OpenFileDialog1.FileName = ""

        If OpenFileDialog1.ShowDialog = DialogResult.OK Then
            Call Leere_Datagridview()
            Dim bs As New BindingSource

            ds2 = New DataSet
            ds2.ReadXml(OpenFileDialog1.FileName)
            bs.DataSource = ds2.Tables(0)
            DataGridView1.DataSource = bs
            Call Berechne_GesamtWerte()
        End If


    End Sub

    Private Sub GridLeerenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridLeerenToolStripMenuItem.Click
        Leere_Datagridview()
    End Sub

    ''' <summary>
    ''' The grid rows are walked with a counter to find the row of the current cell, skipping the
    ''' placeholder. Its five values go into a new DataRow numbered Count + 1, which is appended to
    ''' ds2's table. The grid is then bound to the table directly instead of to the BindingSource.
    ''' For example, with three stages, duplicating row 1 adds stage 4 with row 1's values.
    ''' </summary>
    Private Sub StufenDuplizierenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StufenDuplizierenToolStripMenuItem.Click
        On Error Resume Next


        Dim i As Short = 0
        gTable = ds2.Tables(0)

        For Each row As DataGridViewRow In DataGridView1.Rows
            If Not row.IsNewRow And i = DataGridView1.CurrentCellAddress.Y Then

                Dim strSekunden As String = "" & DataGridView1.Rows(i).Cells(1).Value
                Dim strMA As String = "" & DataGridView1.Rows(i).Cells(2).Value
                Dim strMAh As String = "" & DataGridView1.Rows(i).Cells(3).Value
                Dim strCutOff As String = "" & DataGridView1.Rows(i).Cells(4).Value

                Dim dr As DataRow = gTable.NewRow

                dr("Stufe") = gTable.Rows.Count + 1
                dr("Sekunden") = strSekunden
                dr("Strom (mA)") = strMA
                dr("mAh") = strMAh
                dr("CutOff V") = strCutOff

                gTable.Rows.Add(dr)

            End If
            i = i + 1

        Next
        DataGridView1.DataSource = gTable
        Berechne_GesamtWerte()
    End Sub

    Private Sub StufeLöschenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StufeLöschenToolStripMenuItem.Click
        On Error Resume Next

        ' Stage numbers are not recomputed after the removal; the totals are.
        DataGridView1.CurrentRow.DataBoundItem.Delete()
        Berechne_GesamtWerte()

    End Sub

    ''' <summary>
    ''' ds2 is left unchanged, so a later save still writes the previous table.
    ''' </summary>
    Private Sub Leere_Datagridview()
        On Error Resume Next
        DataGridView1.Columns.Clear()
        DataGridView1.DataSource = Nothing
        DataGridView1.Rows.Clear()
    End Sub

    ''' <summary>
    ''' The placeholder row is dropped first. A row counts as checked when CBool of the named cell
    ''' is True, and an empty (Nothing) cell counts as False.
    ''' </summary>
    Public Function GetCheckedRows(ByVal GridView As DataGridView, ByVal ColumnName As String) _
        As List(Of System.Windows.Forms.DataGridViewRow)

        'Returns the checked rows
        Return _
            GridView.Rows.Cast(Of DataGridViewRow)() _
                .Where(Function(Rows) Not Rows.IsNewRow) _
                .ToList() _
                .Where(Function(SubRows) CBool(SubRows.Cells(ColumnName).Value)) _
                .ToList()
    End Function

    ''' <summary>
    ''' Clone copies only the row's structure, so the loop copies each cell value. After the row is
    ''' added, the named column is reset to False on both the copy and the source.
    ''' </summary>
    Public Sub CloneRowWithValues(ByVal SingleRow As DataGridViewRow, _
                                  ByVal Target As DataGridView, _
                                  ByVal ProcessColumnName As String)

        On Error Resume Next

        Dim CloneRow As DataGridViewRow = SingleRow.Clone()

        For i As Integer = 0 To SingleRow.Cells.Count - 1
            CloneRow.Cells(i).Value = SingleRow.Cells(i).Value
        Next

        Target.Rows.Add(CloneRow)

        CloneRow.Cells(ProcessColumnName).Value = False
        SingleRow.Cells(ProcessColumnName).Value = False

    End Sub

    ''' <summary>
    ''' Parks both panels at x=1000 and hides the custom checkbox. lblReturn_Click brings back only
    ''' Panel1 and the checkbox.
    ''' </summary>
    Private Sub lblCustomRi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Panel1.Location = New Point(1000, 35)
        Panel2.Location = New Point(1000, 35)

        chkBenutzerdefiniert.Visible = False
    End Sub

    Private Sub lblReturn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        Panel1.Location = New Point(10, 35)
        chkBenutzerdefiniert.Visible = True
    End Sub

    ''' <summary>
    ''' The setting is written only while the box has focus, that is, when the user changes it. The
    ''' programmatic restore in frmSteps_Load does not write it again.
    ''' </summary>
    Private Sub chkStandard_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkStandard.CheckedChanged
        On Error Resume Next
        If chkStandard.Focused Then
            SaveSetting(Application.ProductName, "SETUP", "StandardProfile", chkStandard.CheckState)
        End If

    End Sub

    ''' <summary>
    ''' Pre-charge and ramp exclude each other: checking pre-charge zeros the ramp, and
    ''' numRampe_ValueChanged unchecks pre-charge for any ramp above 0. The setting stores 1 when
    ''' checked, which frmSteps_Load reads back as the CheckState.
    ''' </summary>
    Private Sub chkPre_Charge_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPre_Charge.CheckedChanged
        On Error Resume Next
        If chkPre_Charge.Checked Then
            numRampe.Value = 0
            SaveSetting(Application.ProductName, "SETUP", "chkPre_ChargeOFF", 1)
        Else
            SaveSetting(Application.ProductName, "SETUP", "chkPre_ChargeOFF", 0)

        End If

    End Sub

    Private Sub numRampe_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles numRampe.ValueChanged
        On Error Resume Next
        If numRampe.Value > 0 Then
            chkPre_Charge.Checked = False
        End If

    End Sub

    ''' <summary>
    ''' Each row's cell values are joined with "|", and the trailing separator is cut off; rows are
    ''' appended with no separator between them. For example, a row 1, 60, 1000, 16, 12.0 becomes
    ''' "1|60|1000|16|12.0".
    ''' </summary>
    Private ReadOnly Property DatagridString()
        Get
            Dim CreatedDatagridString As New StringBuilder
            Dim StrValue As String = String.Empty

            For i As Integer = 0 To DataGridView1.RowCount - 1

                StrValue = String.Empty

                For j As Integer = 0 To DataGridView1.ColumnCount - 1
                    StrValue = StrValue & DataGridView1.Rows(i).Cells(j).Value.ToString &
                    "|"
                Next

                StrValue = StrValue.Substring(0, StrValue.Length - 1)

                CreatedDatagridString.Append(StrValue)

            Next
            Return CreatedDatagridString.ToString
        End Get

    End Property
    ''' <summary>
    ''' Uses the first Fav element whose first child's text equals FavGUID and reads values by
    ''' position: attribute 4 is the cut-off, attribute 3 the current, and children 10 to 13 and 15
    ''' hold the preset, pre-charge, ramp, custom flag and step file. Without a resolver, external
    ''' resources the document refers to are not fetched.
    ''' </summary>
    Public Sub Load_Favorit(ByVal FavGUID As String)
        Dim strFilePath As String = My.Application.Info.DirectoryPath & "/myAD60Fav.xml"
        Dim xmlDoc As XmlDocument
        If File.Exists(strFilePath) Then
            xmlDoc = New XmlDocument
            xmlDoc.XmlResolver = Nothing
            Dim fsReadXml As New FileStream(strFilePath, FileMode.Open, FileAccess.Read)

            xmlDoc.Load(fsReadXml)
            Dim nodeList As XmlNodeList = xmlDoc.GetElementsByTagName("Fav")

            Dim Zeile As Integer
            For Zeile = 0 To nodeList.Count - 1
                ' Suche Favorit GUID 
                If nodeList(Zeile).ChildNodes.Item(0).InnerText.Trim = FavGUID Then
                    ' Laden Cutofvoltage
                    Dim dbl_CutOff As Double = nodeList(Zeile).Attributes.Item(4).Value
                    txtAbschaltU1.Text = dbl_CutOff
                    ' Laden Ampere Button
                    Dim AmpereSelection As String = nodeList(Zeile).ChildNodes.Item(10).InnerText.Trim
                    ' The radio button is set before the current, because its handler overwrites
                    ' txtAmpere with its Tag. The favourite's value then replaces that, and with
                    ' Custom selected it is still clamped to the maximum.
                    Select Case AmpereSelection
                        Case "custom"
                            rdb_Custom.Checked = True
                        Case "2"
                            rdb_2C.Checked = True
                        Case "1"
                            rdb_1C.Checked = True
                        Case "05"
                            rdb_05C.Checked = True
                        Case "max"
                            rdb_Max.Checked = True
                        Case Else
                            rdb_Custom.Checked = True
                    End Select
                    ' Laden Konstantstrom in txtAmpere
                    Dim dbl_Ampere As Double = nodeList(Zeile).Attributes.Item(3).Value
                    txtAmpere.Text = dbl_Ampere
                    ' Laden  Pre_Charge CheckBox
                    If nodeList(Zeile).ChildNodes.Item(11).InnerText.Trim = "1" Then
                        ' Pre-charge is restored before the ramp. A stored ramp above 0 then
                        ' unchecks it again, so a favourite with pre-charge 1 and ramp 5 ends with
                        ' ramp 5 and no pre-charge.
                        chkPre_Charge.Checked = True
                    Else
                        chkPre_Charge.Checked = False
                    End If
                    ' Laden Rampe
                    Dim str_Rampe As String = nodeList(Zeile).ChildNodes.Item(12).InnerText.Trim
                    If IsNumeric(str_Rampe) Then
                        numRampe.Value = str_Rampe
                    Else
                        numRampe.Value = 0
                    End If
                    ' Laden Benutzerdefiniert und Stepfile 
                    If nodeList(Zeile).ChildNodes.Item(13).InnerText.Trim = "1" Then
                        ' Setting this swaps the panels and saves "CustomSteps" through its
                        ' handler. If the stored step file does not exist, the grid keeps its
                        ' current stages.
                        chkBenutzerdefiniert.Checked = True
                        Dim wp As String = nodeList(Zeile).ChildNodes.Item(15).InnerText.Trim
                        If File.Exists(wp) Then

                            Leere_Datagridview()

                            Dim bs As New BindingSource

                            ds2 = New DataSet
                            ds2.ReadXml(wp)
                            bs.DataSource = ds2.Tables(0)
                            DataGridView1.DataSource = bs
                            Call Berechne_GesamtWerte()
                        End If
                    Else
                        chkBenutzerdefiniert.Checked = False

                    End If
                    Exit For
                End If

            Next
            fsReadXml.Close()
            fsReadXml = Nothing

        End If

    End Sub

    Private Sub DataGridView1_CellContentClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridView1.CellContentClick

    End Sub

    Private Sub numCutOffAfterMinutes_ValueChanged(sender As System.Object, e As System.EventArgs) Handles numCutOffAfterMinutes.ValueChanged

    End Sub
#End Region


End Class
