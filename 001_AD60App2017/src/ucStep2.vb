' Second page of the new-measurement wizard hosted by frmNew. The user picks a battery chemistry,
' a nominal pack voltage made of whole cells, and a capacity in mAh or Wh, or applies a saved
' favorite from myAD60Fav.xml in the application directory. Choosing a chemistry fills the
' per-cell voltage fields and the voltage list. Choosing a voltage unlocks the capacity boxes,
' whose handlers convert between mAh and Wh and gate the Next button. btnNext_Click copies the
' result into fN.frmM.clsDat, stores it under the LAST registry section and calls fN.Load_Step3,
' while ListView1.Tag carries the chosen favorite's GUID between the list handlers, the Next
' button and the delete routine.
Imports System.IO
Imports System.Xml

Public Class ucStep2
    ''' <summary>
    ''' Owning form: supplies Load_Step1/Load_Step3, myFavGUID and the shared data object
    ''' frmM.clsDat that this control reads and writes.
    ''' </summary>
    Public fN As frmNew
    ''' <summary>
    ''' Per-cell nominal, cut-off and full-charge voltages of the current chemistry, set by
    ''' Load_Spannungen and multiplied by the series-cell count elsewhere; they stay 0.0 until a
    ''' chemistry is chosen.
    ''' </summary>
    Dim CellVoltage As Double = 0.0
    Dim CellCutOff As Double = 0.0
    Dim CellFullVolt As Double = 0.0
    ''' <summary>
    ''' Fav elements kept from the last Load_Fav_Ver4 call.
    ''' </summary>
    Dim favNodes As XmlNodeList

#Region "Ladeformular"
    
    ''' <summary>
    ''' Colours every control from Farbschema; Resume Next lets a failing colour skip just that
    ''' assignment.
    ''' </summary>
    Private Sub Load_FarbSchema()
        On Error Resume Next
        Me.BackColor = Farbschema.FormPanelMainCol

        Me.btnNext.BackColor = Farbschema.ButtonBgColNext
        Me.btnNext.ForeColor = Farbschema.ButtonTextColNext
        ' lblShowFavorits acts as a button, so it takes the Next-button colours.
        Me.lblShowFavorits.BackColor = Farbschema.ButtonBgColNext
        Me.lblShowFavorits.ForeColor = Farbschema.ButtonTextColNext

        Me.btnBack.BackColor = Farbschema.ButtonBgColBack
        Me.btnBack.ForeColor = Farbschema.ButtonTextColBack

        Me.lblH1.ForeColor = Farbschema.FontCaptionCol

        Me.Label1.ForeColor = Farbschema.FontValueCol
        Me.Label2.ForeColor = Farbschema.FontValueCol
        Me.Label4.ForeColor = Farbschema.FontValueCol
        Me.Label6.ForeColor = Farbschema.FontValueCol

        Me.Label3.ForeColor = Farbschema.FontValueCol
        Me.Label5.ForeColor = Farbschema.FontValueCol
        Me.Label7.ForeColor = Farbschema.FontValueCol

        Me.txtNennC.BackColor = Farbschema.txtBoxBgCol
        Me.txtNennC.ForeColor = Farbschema.txtBoxFontCol

        Me.txtNennWh.BackColor = Farbschema.txtBoxBgCol
        Me.txtNennWh.ForeColor = Farbschema.txtBoxFontCol

        Me.cboAkkusystem.BackColor = Farbschema.txtBoxBgCol
        Me.cboAkkusystem.ForeColor = Farbschema.txtBoxFontCol

        Me.cboVoltage.BackColor = Farbschema.txtBoxBgCol
        Me.cboVoltage.ForeColor = Farbschema.txtBoxFontCol
    End Sub

    ''' <summary>
    ''' Returns to step 1 via fN; nothing entered on this page is saved.
    ''' </summary>
    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        On Error Resume Next
        fN.Load_Step1()
    End Sub


    Private Sub ucStep2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' Index 0 is a placeholder; items 1 to 8 must stay in the order of the Select Case in
        ' Load_Spannungen, which is also the chemistry index stored in favorites and in
        ' Bat_Chemistry.
        Me.cboAkkusystem.Items.Add("< ? >")
        Me.cboAkkusystem.Items.Add("Li-Ion")
        Me.cboAkkusystem.Items.Add("Li-Po")
        Me.cboAkkusystem.Items.Add("LiFePo4")
        Me.cboAkkusystem.Items.Add("NiMH")
        Me.cboAkkusystem.Items.Add("NiCD")
        Me.cboAkkusystem.Items.Add("Pb")
        Me.cboAkkusystem.Items.Add("NiZn")
        Me.cboAkkusystem.Items.Add("Alkaline")
        ' Setting SelectedIndex fires cboAkkusystem_SelectedIndexChanged, so the stored chemistry
        ' (default 0, the placeholder) immediately builds or disables the voltage list; a stored
        ' value outside 0..8 raises an error that Resume Next skips.
        Me.cboAkkusystem.SelectedIndex = CInt(GetSetting(Application.ProductName, "SETUP", "CHEMIE", CStr(0)))

        ' A Nenn setting of 1 (the default) means capacity is entered in mAh; any other value
        ' switches to Wh entry.
        If CDbl(GetSetting(Application.ProductName, "SETUP", "Nenn", CStr(1))) = 1 Then
            Me.rdb_mAh.Checked = True
            Me.rdb_Wh.Checked = False
        Else
            Me.rdb_mAh.Checked = False
            Me.rdb_Wh.Checked = True
        End If
        Load_FarbSchema()
        Me.lblShowFavorits.Text = CStr(getRMValue("String48"))

        ' Load_Favoriten has no error handler of its own; an error there ends it and execution
        ' resumes after this call.
        Load_Favoriten()
    End Sub

    ''' <summary>
    ''' Streams the favorites file with an XmlReader into ListView1; the name header comes from the
    ''' resource lookup, the other headers are fixed unit labels.
    ''' </summary>
    Private Sub Load_Favoriten()
        Me.ListView1.Columns(0).Text = CStr(getRMValue("String50"))
        Me.ListView1.Columns(1).Text = "V"
        Me.ListView1.Columns(2).Text = "Ah"
        Me.ListView1.Columns(3).Text = "Chem."
        Me.ListView1.Columns(4).Text = "A"
        Me.ListView1.Columns(5).Text = "cut of V"
        Dim strPath As String = My.Application.Info.DirectoryPath & ("/myAD60Fav.xml")

        If File.Exists(strPath) = True Then
            With ListView1
                .BeginUpdate()
                Dim r As XmlReader = XmlReader.Create(strPath)
                ' Each pass resets the locals, reads at most one of the known elements and then
                ' adds one row, so a row carries the value read in that pass with the rest at
                ' their zero or empty defaults.
                Do While r.Read()
                    Dim NAME As String = ""
                    Dim chem As Short = 0
                    Dim uNenn As Double = 0
                    Dim cNenn As Long = 0
                    Dim Discharge_A As Double = 0
                    Dim DCutOfu As Double = 0
                    Dim GUID As String = ""

                    ' Einzelne Element des Strings wieder auslesen und den Elementen zuweisen
                    If r.NodeType = XmlNodeType.Element AndAlso r.Name = "Fav_Name" Then
                        ' ReadElementString returns the element text and moves the reader past the
                        ' end tag; the loop's Read then advances again.
                        NAME = r.ReadElementString
                    Else
                        If r.NodeType = XmlNodeType.Element AndAlso r.Name = "Bat_Chemistry" Then
                            chem = CShort(r.ReadElementString)
                        Else
                            If r.NodeType = XmlNodeType.Element AndAlso r.Name = "Bat_NennU" Then
                                uNenn = CDbl(r.ReadElementString)
                            Else
                                If r.NodeType = XmlNodeType.Element AndAlso r.Name = "Bat_NennC" Then
                                    cNenn = CLng(r.ReadElementString)
                                Else
                                    If r.NodeType = XmlNodeType.Element AndAlso r.Name = "Bat_NennWh" Then
                                        Dim whNenn As Double = CDbl(r.ReadElementString)
                                    Else
                                        If r.NodeType = XmlNodeType.Element AndAlso r.Name = "Discharge_Current" Then
                                            Discharge_A = CDbl(r.ReadElementString)
                                        Else
                                            If r.NodeType = XmlNodeType.Element AndAlso r.Name = "Discharge_CutOfU" Then
                                                DCutOfu = CDbl(r.ReadElementString)
                                            Else
                                                If r.NodeType = XmlNodeType.Element AndAlso r.Name = "GUID" Then
                                                    GUID = r.ReadElementString
                                                Else
                                                    ' Any other node gets an extra Read before the row
                                                    ' is added.
                                                    r.Read()
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    Dim lvItem As ListViewItem = .Items.Add(NAME)
                    lvItem.UseItemStyleForSubItems = False
                    lvItem.SubItems(0).BackColor = Color.WhiteSmoke
                    lvItem.SubItems.Add(FormatNumber(uNenn, 1) & "V")
                    ' Capacity is kept in mAh; e.g. 2600 is shown as "2.6Ah".
                    lvItem.SubItems.Add(FormatNumber(cNenn / 1000, 1) & "Ah")
                    lvItem.SubItems.Add(Get_ChemSysName(chem))
                    lvItem.SubItems.Add(FormatNumber(Discharge_A, 1) & "A")
                    lvItem.SubItems.Add(FormatNumber(DCutOfu, 1) & "V")
                    ' Hidden last column holds the chemistry index.
                    lvItem.SubItems.Add(CStr(chem))
                    ' The favorite's GUID, copied to ListView1.Tag when the row is selected.
                    lvItem.Tag = GUID
                Loop

                'Xml-Datei schließen
                r.Close()
                .EndUpdate()
            End With
        End If

        ' With no rows the favorites toggle is hidden.
        If ListView1.Items.Count = 0 Then Me.lblShowFavorits.Visible = False
    End Sub

    ''' <summary>
    ''' This single handler covers both modes; the Else branch is the Wh case.
    ''' </summary>
    Private Sub rdb_mAh_CheckedChanged(sender As Object, e As EventArgs) Handles rdb_mAh.CheckedChanged
        On Error Resume Next
        If Me.rdb_mAh.Checked = True Then
            ' Exactly one box is editable; the other is filled by conversion in the TextChanged
            ' handlers.
            Me.txtNennC.ReadOnly = False
            Me.txtNennWh.ReadOnly = True
            ' Focus moves only when the user clicked the radio; when Load or Setze_FavoritenDaten
            ' set Checked in code, the radio is not focused.
            If Me.rdb_mAh.Focused = True Then Me.txtNennC.Focus()
        Else
            Me.txtNennC.ReadOnly = True
            Me.txtNennWh.ReadOnly = False
            If Me.rdb_Wh.Focused = True Then Me.txtNennWh.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Resets every input after the chemistry when the placeholder chemistry is selected, leaving
    ''' Next disabled.
    ''' </summary>
    Private Sub Disable_Eingaben()
        On Error Resume Next
        Me.cboVoltage.Items.Clear()
        Me.cboVoltage.Enabled = False

        Me.rdb_mAh.Enabled = False
        Me.rdb_Wh.Enabled = False
        Me.txtNennC.Enabled = False
        Me.txtNennC.Text = ""
        Me.txtNennWh.Text = ""
        Me.txtNennWh.Enabled = False

        Me.btnNext.Enabled = False
    End Sub

    Private Sub cboAkkusystem_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAkkusystem.SelectedIndexChanged
        On Error Resume Next
        ' Index 0 is the "< ? >" placeholder.
        If Me.cboAkkusystem.SelectedIndex = 0 Then
            Disable_Eingaben()
        Else
            Me.cboVoltage.Enabled = True
            Load_Spannungen()
        End If
    End Sub

    ''' <summary>
    ''' Sets the three per-cell voltages for the selected chemistry and lists every pack voltage the
    ''' device can reach as whole multiples of the cell voltage.
    ''' </summary>
    Private Sub Load_Spannungen()
        On Error Resume Next
        Dim n As Short = 0
        Dim uCount As Short = 0

        Select Case Me.cboAkkusystem.SelectedIndex

            Case 0
                CellVoltage = 0.0
                CellCutOff = 0.0
                CellFullVolt = 0.0

            Case 1
                'Nennspannung LiIon
                CellVoltage = 3.6
                CellCutOff = 2.5
                CellFullVolt = 4.2

            Case 2
                'Nennspannung LiPo
                CellVoltage = 3.7
                CellCutOff = 3.0
                CellFullVolt = 4.2

            Case 3
                'Nennspannung LiFePo4 Akku
                CellVoltage = 3.2
                CellCutOff = 2.5
                CellFullVolt = 3.65

            Case 4
                'Nennspannung NiMh Akku
                CellVoltage = 1.2
                CellCutOff = 0.9
                CellFullVolt = 1.4

            Case 5
                CellVoltage = 1.2
                CellCutOff = 0.8
                CellFullVolt = 1.4

            Case 6
                CellVoltage = 2.0
                CellCutOff = 1.8
                CellFullVolt = 2.33

            Case 7
                CellVoltage = 1.6
                CellCutOff = 1.2
                CellFullVolt = 1.85

            Case 8
                CellVoltage = 1.5
                CellCutOff = 0.9
                CellFullVolt = 1.6

        End Select
        ' Number of series cells that fit under Dev_MaxVolt, truncated; e.g. Dev_MaxVolt 30 with
        ' Li-Ion 3.6 V gives Fix(8.33) = 8, listing 3.6, 7.2 … 28.8.
        uCount = CShort(Fix(Me.fN.frmM.clsDat.Dev_MaxVolt / CellVoltage))
        Me.cboVoltage.Items.Clear()
        ' The placeholder at index 0 makes every later index equal its series-cell count, which
        ' btnNext_Click stores as Cell_Seriell.
        Me.cboVoltage.Items.Add("< ? >")
        For n = 1 To uCount
            Me.cboVoltage.Items.Add(FormatNumber(CellVoltage * n, 1))
        Next
        ' Selecting the placeholder fires cboVoltage_SelectedIndexChanged, which disables and
        ' clears the capacity inputs until a voltage is chosen.
        Me.cboVoltage.SelectedIndex = 0
        Me.cboVoltage.Tag = CellCutOff
    End Sub

    ''' <summary>
    ''' Any voltage change clears both capacity boxes and disables Next; the TextChanged handlers
    ''' enable it again once a valid capacity is entered.
    ''' </summary>
    Private Sub cboVoltage_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboVoltage.SelectedIndexChanged
        On Error Resume Next
        If Me.cboVoltage.SelectedIndex = 0 Then

            Me.rdb_mAh.Enabled = False
            Me.rdb_Wh.Enabled = False
            Me.txtNennC.Enabled = False
            Me.txtNennC.Text = ""
            Me.txtNennWh.Text = ""
            Me.txtNennWh.Enabled = False
        Else
            Me.rdb_mAh.Enabled = True
            Me.rdb_Wh.Enabled = True
            Me.txtNennC.Enabled = True
            Me.txtNennC.Text = ""
            Me.txtNennWh.Text = ""
            Me.txtNennWh.Enabled = True
        End If
        Me.btnNext.Enabled = False
    End Sub

    ''' <summary>
    ''' Key filtering is delegated: the mAh box to KeyPress_nur_Zahlen and the Wh box to
    ''' KeyPress_dbl_Zahlen, each given the key code, the box and the event args.
    ''' </summary>
    Private Sub txtmAh_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNennC.KeyPress
        Dim intKey As Short = CShort(Asc(e.KeyChar))
        Dim IsOK As New Class_Texteingabepruefung
        IsOK.KeyPress_nur_Zahlen(intKey, Me.txtNennC, e)
    End Sub

    Private Sub txtWh_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNennWh.KeyPress
        Dim intKey As Short = CShort(Asc(e.KeyChar))
        Dim IsOK As New Class_Texteingabepruefung
        IsOK.KeyPress_dbl_Zahlen(intKey, Me.txtNennWh, e)
    End Sub

    ''' <summary>
    ''' Acts only in mAh mode, validating the capacity and deriving Wh from it; writing txtNennWh
    ''' fires txtNennWh_TextChanged, which does nothing while rdb_Wh is unchecked, so the two
    ''' handlers do not loop.
    ''' </summary>
    Private Sub txtNennC_TextChanged(sender As Object, e As EventArgs) Handles txtNennC.TextChanged
        On Error Resume Next
        If Me.rdb_mAh.Checked = True Then
            If IsNumeric(Me.txtNennC.Text) Then
                Dim mAh As Integer = CInt(Me.txtNennC.Text)
                ' Next needs more than 100 mAh.
                If mAh > 100 Then
                    Me.btnNext.Enabled = True
                Else
                    Me.btnNext.Enabled = False
                End If
                ' Focus() moves focus to the box and returns True on success, so Wh is refreshed
                ' only when the box can take focus.
                If Me.txtNennC.Focus Then
                    Dim Ah As Double = mAh / 1000
                    ' Wh = pack voltage × Ah; e.g. 2000 mAh at 7.2 V gives 2 × 7.2 = 14.40.
                    Me.txtNennWh.Text = (FormatNumber(CDbl(Me.cboVoltage.Text) * Ah, 2))
                End If
            Else
                Me.btnNext.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Wh-mode counterpart: mAh = Wh / V × 1000, truncated by Int; e.g. 14.4 Wh at 7.2 V gives 2000
    ''' mAh. Here Next needs more than 10 mAh.
    ''' </summary>
    Private Sub txtNennWh_TextChanged(sender As Object, e As EventArgs) Handles txtNennWh.TextChanged
        On Error Resume Next
        If rdb_Wh.Checked = True Then
            If IsNumeric(Me.txtNennWh.Text) Then
                Dim mAh As Integer = CInt(Int(CDbl(Me.txtNennWh.Text) / CDbl(Me.cboVoltage.Text) * 1000))
                ' Writing txtNennC fires txtNennC_TextChanged, which ignores it because rdb_mAh is
                ' unchecked.
                Me.txtNennC.Text = CStr(mAh)
                If mAh > 10 Then
                    Me.btnNext.Enabled = True
                Else
                    Me.btnNext.Enabled = False
                End If
            Else
                ' Non-numeric Wh also clears the derived mAh, so no stale capacity stays behind.
                Me.txtNennC.Text = ""
                Me.btnNext.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Finds the Fav element whose first child text equals sGUID and pushes its values into the
    ''' form and clsDat. Attributes are read by position (0 voltage, 1 capacity in mAh, 2 chemistry
    ''' index, 3 discharge current, 4 cut-off voltage), and child nodes likewise, so the file must
    ''' keep this order.
    ''' </summary>
    Private Sub Setze_FavoritenDaten(ByVal sGUID As String)
        Dim strPath As String = My.Application.Info.DirectoryPath & ("/myAD60Fav.xml")

        If File.Exists(strPath) = True Then
            Dim x As New XmlDocument
            ' With no resolver, external DTDs and entities referenced by the file are not fetched.
            x.XmlResolver = Nothing
            ' Öffne den FileStream auf die xml-Datei
            Dim fs As New FileStream(strPath, FileMode.Open, FileAccess.Read)
            x.Load(fs)
            Dim nodeList As XmlNodeList = x.GetElementsByTagName("Fav")
            For i As Integer = 0 To nodeList.Count - 1
                If nodeList.Item(i).ChildNodes.Item(0).InnerText.Trim = sGUID Then
                    ' Setting the chemistry runs Load_Spannungen and rebuilds the voltage list, so
                    ' it must come before the voltage assignment.
                    Me.cboAkkusystem.SelectedIndex = CInt(nodeList.Item(i).Attributes.Item(2).Value)
                    cboAkkusystem.Focus()

                    ' Setting Text to a listed value selects that item, which clears the capacity
                    ' boxes; capacity is therefore written only afterwards.
                    Me.cboVoltage.Text = FormatNumber(nodeList.Item(i).Attributes.Item(0).Value, 1)
                    Me.cboVoltage.Focus()

                    ' mAh mode is set before writing txtNennC so that its TextChanged handler
                    ' validates the value and enables Next.
                    Me.rdb_mAh.Checked = True ' Favoriten sind immer mit mAh gespeichert!
                    Me.txtNennC.Text = nodeList.Item(i).Attributes.Item(1).Value
                    ' Wh is recomputed to one decimal; e.g. 7.2 V and 2600 mAh give 18.7.
                    Me.txtNennWh.Text = FormatNumber(CDbl(Me.cboVoltage.Text) * (CLng(Me.txtNennC.Text) / 1000), 1)

                    'Discharge Current
                    Dim CurDischarge As Double = CDbl(nodeList.Item(i).Attributes.Item(3).Value)
                    Dim CutOfU As Double = CDbl(nodeList.Item(i).Attributes.Item(4).Value)
                    Me.fN.frmM.clsDat.Discharge_Current = CurDischarge
                    Me.fN.frmM.clsDat.Discharge_CutOfU = CutOfU

                    With fN.frmM.clsDat
                        ' Applying a favorite always sets constant-current discharge as the
                        ' measurement type.
                        .Mess_Art = CTyp_Messart.Konstant_Entladung
                        .Opt_AkkuName = nodeList.Item(i).ChildNodes.Item(2).InnerText.Trim
                        .Opt_ArtNr = nodeList.Item(i).ChildNodes.Item(3).InnerText.Trim
                        .Opt_Hersteller = nodeList.Item(i).ChildNodes.Item(4).InnerText.Trim
                        .Opt_Infos = nodeList.Item(i).ChildNodes.Item(5).InnerText.Trim
                        .Opt_Kunde = nodeList.Item(i).ChildNodes.Item(6).InnerText.Trim
                        .Opt_Projekt = nodeList.Item(i).ChildNodes.Item(7).InnerText.Trim
                        .Opt_RefNr = nodeList.Item(i).ChildNodes.Item(8).InnerText.Trim
                        .Opt_Tester = nodeList.Item(i).ChildNodes.Item(9).InnerText.Trim
                    End With

                    ' Only the first matching GUID is applied.
                    Exit For
                End If
            Next

            'Xml-Datei schließen
            fs.Close()
        End If

    End Sub
    ''' <summary>
    ''' Commits step 2: reapplies the selected favorite if there is one, writes cell and battery
    ''' data to clsDat, then moves to step 3. Under Resume Next a failing conversion skips only that
    ''' statement.
    ''' </summary>
    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        On Error Resume Next

        ' Empty when no favorite was selected or after the favorites list was hidden.
        Dim sGUID As String = CStr(ListView1.Tag)

        If sGUID = "" Then
            'Single
        Else
            Setze_FavoritenDaten(sGUID)
        End If

        Dim uNenn As Double = CDbl(Me.cboVoltage.Text)
        Dim fullvolt As Double = Me.cboVoltage.SelectedIndex * Me.CellFullVolt
        Dim fullcell As Double = fullvolt / 1.2

        ' LAST stores the voltage and chemistry as combo indices, and capacity and Wh as entered
        ' text.
        SaveSetting(Application.ProductName, "LAST", "U", CStr(Me.cboVoltage.SelectedIndex))
        SaveSetting(Application.ProductName, "LAST", "SYS", CStr(Me.cboAkkusystem.SelectedIndex))
        SaveSetting(Application.ProductName, "LAST", "CAP", Me.txtNennC.Text)
        SaveSetting(Application.ProductName, "LAST", "WH", Me.txtNennWh.Text)
        SaveSetting(Application.ProductName, "LAST", "SN", Me.fN.frmM.clsDat.Dev_SerialNo)

        Me.fN.frmM.clsDat.Cell_ChargeU = CellFullVolt
        Me.fN.frmM.clsDat.Cell_CutOfU = CellCutOff
        ' Valid because voltage index n lists n × CellVoltage.
        Me.fN.frmM.clsDat.Cell_Seriell = CShort(Me.cboVoltage.SelectedIndex)
        Me.fN.frmM.clsDat.Cell_NennU = CellVoltage


        Me.fN.frmM.clsDat.Bat_NennC = CInt(Me.txtNennC.Text)
        Me.fN.frmM.clsDat.Bat_NennU = uNenn
        Me.fN.frmM.clsDat.Bat_NennWh = CDbl(Me.txtNennWh.Text)
        Me.fN.frmM.clsDat.Bat_Chemistry = CShort(Me.cboAkkusystem.SelectedIndex)

        Dim str_Current As String = CStr(Me.fN.frmM.clsDat.Bat_NennC)

        ' Mess_RiCurrent is the capacity in mAh taken as mA and capped at the device maximum; e.g.
        ' 5000 mAh with Dev_MaxCurrent 3 is capped to 3000, padded to "03000" and stored as 3000.
        Dim MaxCurrentmAh As Integer = (Me.fN.frmM.clsDat.Dev_MaxCurrent * 1000)
        If Me.fN.frmM.clsDat.Bat_NennC > MaxCurrentmAh Then
            str_Current = CStr(MaxCurrentmAh)
        End If

        str_Current = str_Current.PadLeft(5, "0"c)
        Me.fN.frmM.clsDat.Mess_RiCurrent = CShort(str_Current)

        fN.Load_Step3()

    End Sub

    ''' <summary>
    ''' Builds a stepped profile into clsDat.ArrListStufen and a summed step time into
    ''' Discharge_Time. Each arrProgrammAblauf receives a duration in seconds, the pack cut-off
    ''' voltage, a current, the cumulative runtime at the step's end and a percentage.
    ''' </summary>
    Private Sub Set_API_Profil()
        On Error Resume Next
        ' Pack cut-off = cell cut-off × series-cell count.
        Dim dischargeCutOff As Double = CellCutOff * Me.cboVoltage.SelectedIndex  'aktuell
        Dim iCap As Integer = CInt(txtNennC.Text)

        Dim Entl_A As Integer = CInt(iCap / 2)
        Dim tLade As Integer = 0
        Dim I25percent As Short = CShort(iCap * 0.25)
        Dim I50percent As Short = CShort(iCap * 0.5)
        Dim I75percent As Short = CShort(iCap * 0.75)
        Dim I100percent As Short = CShort(iCap)

        ' (cap/2)/(0.75·cap) hours in seconds, which is 2400 for any capacity; e.g. 2000 mAh gives
        ' 1000/1500 × 3600 = 2400.
        Dim tEntl As Integer = CInt(Entl_A / I75percent * 60 * 60)
        Dim tPause As Integer = CInt(tEntl / 7)
        ' With 2000 mAh: tPause = 2400/7 ≈ 343 s and actA = 1000/7/3 ≈ 48, so the 25, 50 and 100 %
        ' steps last 48/500, 48/1000 and 48/2000 hours, i.e. 346, 173 and 86 s after CInt
        ' rounding.
        Dim actA As Integer = CInt(Entl_A / 7 / 3)

        Dim tI25percent As Integer = CInt(actA / I25percent * 60 * 60)
        Dim tI50percent As Integer = CInt(actA / I50percent * 60 * 60)
        Dim tI100percent As Integer = CInt(actA / I100percent * 60 * 60)

        Dim runtime As Integer = 5
        Dim arrList As New ArrayList
        ' A 5 s zero-current step opens the profile.
        Dim arrStufe As New arrProgrammAblauf(5, dischargeCutOff, 0, runtime, 0)
        arrList.Add(arrStufe)
        Dim z As Short = 0
        ' Seven cycles, each with three rising current steps, a 20 s pause, a 75 % step lasting
        ' tPause and another 20 s pause.
        For z = 1 To 7
            runtime = runtime + tI25percent
            arrStufe = New arrProgrammAblauf(tI25percent, dischargeCutOff, CInt(I25percent), runtime, 25)
            arrList.Add(arrStufe) '1. Ladeschritt 25% Strom

            runtime = runtime + tI50percent
            arrStufe = New arrProgrammAblauf(tI50percent, dischargeCutOff, CInt(I50percent), runtime, 50)
            arrList.Add(arrStufe) '2. Ladeschritt 50% Strom

            runtime = runtime + tI100percent
            arrStufe = New arrProgrammAblauf(tI100percent, dischargeCutOff, CInt(I100percent), runtime, 100)
            arrList.Add(arrStufe) '3. Ladeschritt 100% Strom

            runtime = runtime + 20
            arrStufe = New arrProgrammAblauf(20, dischargeCutOff, 0, runtime, 0)
            arrList.Add(arrStufe) ' Pause

            runtime = runtime + tPause
            arrStufe = New arrProgrammAblauf(tPause, dischargeCutOff, CInt(I75percent), runtime, 75)
            arrList.Add(arrStufe) 'Entladen mit 75% Strom

            runtime = runtime + 20
            arrStufe = New arrProgrammAblauf(20, dischargeCutOff, 0, runtime, 0)
            arrList.Add(arrStufe) 'Pause

            ' Counts the three current steps and the 75 % step of each cycle, leaving out the
            ' pauses and the opening and closing steps.
            tLade = tLade + tI25percent + tI50percent + tI100percent + tPause
        Next
        ' One more 75 % step follows the last cycle.
        runtime = runtime + tPause
        arrStufe = New arrProgrammAblauf(tPause, dischargeCutOff, CInt(I75percent), runtime, 75)
        arrList.Add(arrStufe) 'Entladen mit 75% Strom
        Me.fN.frmM.clsDat.ArrListStufen = arrList
        Me.fN.frmM.clsDat.Discharge_Time = tLade


        Dim i As Short = 0

        For i = 0 To CShort(Me.fN.frmM.clsDat.ArrListStufen.Count - 1)
            Dim temp As New arrProgrammAblauf
            temp = CType(Me.fN.frmM.clsDat.ArrListStufen(i), arrProgrammAblauf)
        Next
    End Sub

#End Region

    ''' <summary>
    ''' Tag toggles between 0 (inputs shown) and 1 (favorites shown); showing the list reloads it
    ''' from the file.
    ''' </summary>
    Private Sub lblShowFavorits_Click(sender As Object, e As EventArgs) Handles lblShowFavorits.Click
        On Error Resume Next
        If Me.lblShowFavorits.Tag = 0 Then  ' Favoritenliste zeigen
            Load_Fav_Ver4()
            ' The panel takes the place of the input table, which is hidden.
            Me.PanelFavorits.Location = New Point(8, 40)
            Me.TableLayoutPanel1.Visible = False
            Me.PanelFavorits.Visible = True
            Me.lblShowFavorits.Tag = 1
            Me.lblShowFavorits.Text = CStr(getRMValue("String49"))
        Else
            'Favoritenliste verstecken
            Me.TableLayoutPanel1.Visible = True
            Me.PanelFavorits.Visible = False
            Me.lblShowFavorits.Tag = 0
            Me.lblShowFavorits.Text = CStr(getRMValue("String48"))
            ' Hiding the list drops the favorite selection, so Next then uses only the entered
            ' values.
            Me.fN.myFavGUID = ""
            Me.ListView1.Tag = ""
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds ListView1 from every Fav element: the name from the second child node, the GUID
    ''' from the first child as the item Tag, and voltage, capacity, chemistry, current and cut-off
    ''' from attributes 0 to 4 by position. Capacity is shown in Ah, e.g. 1500 becomes "1.5Ah"; the
    ''' hidden last column is always "0" here.
    ''' </summary>
    Private Sub Load_Fav_Ver4()
        'XML-Datei als XmlNodeList öffnen und in das ListView schreiben.
        Dim strPath As String = My.Application.Info.DirectoryPath & ("/myAD60Fav.xml")

        If File.Exists(strPath) = True Then
            Dim xdoc As New XmlDocument
            xdoc.XmlResolver = Nothing

            ' Öffne den FileStream auf die xml-Datei
            Dim fs As New FileStream(strPath, FileMode.Open, FileAccess.Read)

            xdoc.Load(fs)
            ' The node list stays in favNodes after the call.
            Me.favNodes = xdoc.GetElementsByTagName("Fav")
            With Me.ListView1
                .Items.Clear()
                For i As Integer = 0 To Me.favNodes.Count - 1
                    Dim Volt As String = favNodes(i).Attributes.Item(0).Value
                    Dim lvItem As ListViewItem = .Items.Add(favNodes(i).ChildNodes.Item(1).InnerText.Trim)
                    lvItem.UseItemStyleForSubItems = False
                    lvItem.SubItems(0).BackColor = Color.WhiteSmoke
                    lvItem.SubItems.Add(FormatNumber(favNodes(i).Attributes.Item(0).Value, 1) & "V")
                    lvItem.SubItems.Add(FormatNumber(CDbl(favNodes(i).Attributes.Item(1).Value) / 1000, 1) & "Ah")
                    lvItem.SubItems.Add(Get_ChemSysName(CShort(favNodes(i).Attributes.Item(2).Value)))
                    lvItem.SubItems.Add(FormatNumber(favNodes(i).Attributes.Item(3).Value, 1) & "A")
                    lvItem.SubItems.Add(FormatNumber(favNodes(i).Attributes.Item(4).Value, 1) & "V")
                    lvItem.SubItems.Add(CStr(0))
                    lvItem.Tag = favNodes(i).ChildNodes.Item(0).InnerText.Trim
                Next
            End With

            'Xml-Datei schließen
            fs.Close()
        End If
    End Sub

    ''' <summary>
    ''' Takes the GUID from the focused row and stores it both in ListView1.Tag for btnNext_Click
    ''' and in fN.myFavGUID.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged
        If Me.ListView1.FocusedItem IsNot Nothing Then
            Me.ListView1.Tag = Me.ListView1.FocusedItem.Tag
            fN.myFavGUID = CStr(ListView1.Tag)
        End If
    End Sub

    ''' <summary>
    ''' Applies the favorite and switches back to the input view; ListView1.Tag keeps the GUID, so
    ''' btnNext_Click applies it again.
    ''' </summary>
    Private Sub ListView1_DoubleClick(sender As Object, e As EventArgs) Handles ListView1.DoubleClick
        'Daten in Step2 - Setwerte schreiben.
        Me.lblShowFavorits.Text = CStr(getRMValue("String48"))
        Setze_FavoritenDaten(CStr(ListView1.Tag))
        Me.TableLayoutPanel1.Visible = True
        Me.PanelFavorits.Visible = False
        Me.lblShowFavorits.Tag = 0
    End Sub

    ''' <summary>
    ''' Removes the Fav entry whose id child text equals the GUID in ListView1.Tag, saves the file
    ''' and reloads the list; it does nothing unless a row has focus.
    ''' </summary>
    Private Sub Delete_Favorit()
        If Me.ListView1.FocusedItem Is Nothing Then Exit Sub
        Dim strPath As String = My.Application.Info.DirectoryPath & ("/myAD60Fav.xml")
        If File.Exists(strPath) = True Then
            Dim xdoc As New XmlDocument
            xdoc.XmlResolver = Nothing
            xdoc.Load(strPath)
            ' Matches the id element under Favoriten/Fav whose text equals the GUID.
            Dim strXpath As String = "Favoriten/Fav/id[. = '" & CStr(Me.ListView1.Tag) & "']"
            Dim xmlAktNode As XmlNode = xdoc.SelectSingleNode(strXpath)
            If xmlAktNode IsNot Nothing Then
                ' Removing the id's parent from the grandparent drops the whole Fav entry, not
                ' just the id.
                xmlAktNode.ParentNode.ParentNode.RemoveChild(xmlAktNode.ParentNode)
                xdoc.Save(strPath)
            End If
            xdoc = Nothing
            Load_Fav_Ver4()
        End If
    End Sub


    ''' <summary>
    ''' The Delete key removes the focused favorite from the file.
    ''' </summary>
    Private Sub ListView1_KeyDown(sender As Object, e As KeyEventArgs) Handles ListView1.KeyDown
        If e.KeyCode = Keys.Delete Then
            Delete_Favorit()
        End If
    End Sub

End Class
