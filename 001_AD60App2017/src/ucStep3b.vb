''' <summary>
''' A wizard step that collects descriptive data for a battery test (article, item number,
''' manufacturer, lot, customer, complaint number, reference, tester) in editable combo boxes and
''' writes the trimmed values into fN.frmM.clsDat. It then either closes the wizard or moves on to
''' step 4. When "remember" is on, each box's entries are kept as a ";"-joined string under the
''' "CBO" settings section and reloaded into the lists on load. A favourite can also fill the boxes
''' from an XML file. fN must be assigned before the control is shown, since navigation and data
''' storage both go through it.
''' </summary>
Public Class ucStep3b

    Public fN As frmNew

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click

        ' With On Error Resume Next, any failing statement (for example a setting that cannot
        ' convert to Boolean) is skipped and the handler carries on with the next line.
        On Error Resume Next

        ' The history is saved before validation, so typed values are remembered even when a
        ' required field then stops the step.
        If chkRemember.Checked = True Then
            Save_ComboBox(txtAkku)
            Save_ComboBox(txtAkkuNo)
            Save_ComboBox(txtHersteller)
            Save_ComboBox(txtInfo)
            Save_ComboBox(txtKunde)
            Save_ComboBox(txtProjekt)
            Save_ComboBox(txtReferenz)
            Save_ComboBox(txtTester)
        End If

        ' GetSetting returns a string that is implicitly converted to Boolean; the default "False"
        ' leaves the required-field checks off when the setting is absent.
        If GetSetting(Application.ProductName, "SETUP", "Pflichtfelder", CStr(False)) Then
            ' Only the first empty field in this order is reported and focused, and each check
            ' ends the handler before anything is copied into clsDat.
            If Trim(txtProjekt.Text) = "" Then
                MsgBox("Please insert a complain number!", vbExclamation)
                txtProjekt.Focus()
                Exit Sub
            ElseIf Trim(txtAkkuNo.Text) = "" Then
                MsgBox("Please insert a item number!", vbExclamation)
                txtAkkuNo.Focus()
                Exit Sub
            ElseIf Trim(txtAkku.Text) = "" Then
                MsgBox("Please insert a article (battery name)!", vbExclamation)
                txtAkku.Focus()
                Exit Sub
            ElseIf Trim(txtInfo.Text) = "" Then
                MsgBox("Please insert a lot number!", vbExclamation)
                txtInfo.Focus()
                Exit Sub
            End If
        End If

        'lädt die Kundendatenseite nur, wenn Next Step = 4 ist, also wenn wir NICHT vom Step5 zurückgehen
        'bei Step5: Zurück zu Step3b, fwd.tag=0 --> close() dieses UserControl = zurück zu Step 4 (Step3b ist die UserControl)

        If btnNext.Tag = "0" Then

            ' When the Tag is "0", the values are stored and the wizard form is closed instead of
            ' loading another step.
            fN.frmM.clsDat.Opt_AkkuName = Trim(txtAkku.Text)
            fN.frmM.clsDat.Opt_ArtNr = Trim(txtAkkuNo.Text)
            fN.frmM.clsDat.Opt_Hersteller = Trim(txtHersteller.Text)
            fN.frmM.clsDat.Opt_Infos = Trim(txtInfo.Text)
            fN.frmM.clsDat.Opt_Kunde = Trim(txtKunde.Text)
            fN.frmM.clsDat.Opt_Projekt = Trim(txtProjekt.Text)
            fN.frmM.clsDat.Opt_RefNr = Trim(txtReferenz.Text)
            fN.frmM.clsDat.Opt_Tester = Trim(txtTester.Text)

            fN.Close()

        Else
            'von Step 4 nach Step5

            fN.frmM.clsDat.Opt_AkkuName = Trim(txtAkku.Text)
            fN.frmM.clsDat.Opt_ArtNr = Trim(txtAkkuNo.Text)
            fN.frmM.clsDat.Opt_Hersteller = Trim(txtHersteller.Text)
            fN.frmM.clsDat.Opt_Infos = Trim(txtInfo.Text)
            fN.frmM.clsDat.Opt_Kunde = Trim(txtKunde.Text)
            fN.frmM.clsDat.Opt_Projekt = Trim(txtProjekt.Text)
            fN.frmM.clsDat.Opt_RefNr = Trim(txtReferenz.Text)
            fN.frmM.clsDat.Opt_Tester = Trim(txtTester.Text)

            ' Both branches write identical values into clsDat; they differ only in this follow-up
            ' call.
            fN.Load_Step4()

        End If
    End Sub

    Private Sub Save_ComboBox(cbo As ComboBox)
        Dim alist As New List(Of String)
        Dim strsave As New System.Text.StringBuilder

        ' Rebuilds the stored string from the list's current items, skipping empty ones, with each
        ' item followed by ";".
        For i As Int16 = 0 To cbo.Items.Count - 1
            Dim cboItm As String = CStr(cbo.Items(i))
            If cboItm <> "" Then
                alist.Add(cboItm)
                strsave.Append(cboItm + ";")
            End If
        Next

        ' The typed text is appended without a separator only if it is new. Items "A","B" with
        ' text "C" give "A;B;C", while text "A" gives "A;B;" with the list unchanged.
        Dim newVal As String = cbo.Text
        If ((newVal <> "") AndAlso (Not alist.Contains(newVal))) Then
            alist.Add(newVal)
            strsave.Append(newVal)
        End If

        'hier abspeichern:
        SaveSetting(Application.ProductName, "CBO", cbo.Name, strsave.ToString)
    End Sub

    Private Sub Load_ComboBox(cbo As ComboBox)
        ' Reverses Save_ComboBox: "A;B;" splits into "A","B","", and the empty trailing part is
        ' skipped, so two items are added.
        Dim getstring As String = GetSetting(Application.ProductName, "CBO", cbo.Name, "")

        If getstring <> "" Then
            Dim strArr() As String = getstring.Split(";"c)
            Dim i As Long = 0

            For i = 0 To strArr.Length - 1

                Dim cboVal As String = strArr(CInt(i))
                If cboVal <> "" Then
                    cbo.Items.Add(cboVal)
                End If

            Next
        End If

    End Sub

    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click

        On Error Resume Next

        'zurück zu Step 2 oder 3?
        If fN.frmM.clsDat.Mess_Art = 2 Then
            ' A Mess_Art of 2 returns to step 2 (called with False); any other value returns to
            ' step 3.
            fN.Load_Step2(False)
        Else
            fN.Load_Step3()
        End If

    End Sub

    Private Sub Load_FarbSchema()
        On Error Resume Next

        ' Colours come from the shared Farbschema values, and any assignment that fails is
        ' skipped.
        Me.BackColor = Farbschema.FormPanelMainCol

        btnNext.BackColor = Farbschema.ButtonBgColNext
        btnNext.ForeColor = Farbschema.ButtonTextColNext

        btnBack.BackColor = Farbschema.ButtonBgColBack
        btnBack.ForeColor = Farbschema.ButtonTextColBack

        lblH1.ForeColor = Farbschema.FontCaptionCol
        Label9.ForeColor = Farbschema.FontValueCol

        Label2.ForeColor = Farbschema.FontValueCol
        Label4.ForeColor = Farbschema.FontValueCol
        Label6.ForeColor = Farbschema.FontValueCol
        Label11.ForeColor = Farbschema.FontValueCol
        Label8.ForeColor = Farbschema.FontValueCol
        Label13.ForeColor = Farbschema.FontValueCol

        txtProjekt.BackColor = Farbschema.txtBoxBgCol
        txtProjekt.ForeColor = Farbschema.txtBoxFontCol

        txtReferenz.BackColor = Farbschema.txtBoxBgCol
        txtReferenz.ForeColor = Farbschema.txtBoxFontCol

        txtTester.BackColor = Farbschema.txtBoxBgCol
        txtTester.ForeColor = Farbschema.txtBoxFontCol

        txtKunde.BackColor = Farbschema.txtBoxBgCol
        txtKunde.ForeColor = Farbschema.txtBoxFontCol

        txtInfo.BackColor = Farbschema.txtBoxBgCol
        txtInfo.ForeColor = Farbschema.txtBoxFontCol

        txtHersteller.BackColor = Farbschema.txtBoxBgCol
        txtHersteller.ForeColor = Farbschema.txtBoxFontCol

        txtAkkuNo.BackColor = Farbschema.txtBoxBgCol
        txtAkkuNo.ForeColor = Farbschema.txtBoxFontCol

        txtAkku.BackColor = Farbschema.txtBoxBgCol
        txtAkku.ForeColor = Farbschema.txtBoxFontCol

        chkRemember.ForeColor = Farbschema.FontValueCol

    End Sub

    Private Sub ucStep3b_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        On Error Resume Next

        Load_FarbSchema()

        ' The stored value is the CheckState number written by chkRemember_CheckedChanged. "1"
        ' (Checked) converts to True and "0" (Unchecked, also the default) to False.
        If GetSetting(Application.ProductName, "TXT", "Remember", CStr(0)) = True Then

            chkRemember.Checked = True
            Load_ComboBox(txtAkku)
            Load_ComboBox(txtAkkuNo)
            Load_ComboBox(txtHersteller)
            Load_ComboBox(txtInfo)
            Load_ComboBox(txtKunde)
            Load_ComboBox(txtProjekt)
            Load_ComboBox(txtReferenz)
            Load_ComboBox(txtTester)
        Else

            ' Without remembering, the lists are not loaded and every box starts empty.
            chkRemember.Checked = False
            txtAkku.Text = ""
            txtAkkuNo.Text = ""
            txtHersteller.Text = ""
            txtInfo.Text = ""
            txtKunde.Text = ""
            txtProjekt.Text = ""
            txtReferenz.Text = ""
            txtTester.Text = ""
        End If
    End Sub

    Public Sub Load_Favorit(FavGUID As String)
        ' The favourites file is expected next to the executable; if it is missing, the boxes are
        ' left as they are.
        Dim strPath As String = My.Application.Info.DirectoryPath & "/myAD60Fav.xml"

        If IO.File.Exists(strPath) Then

            Dim oXmlDoc As New Xml.XmlDocument
            ' With no resolver, the document loads without fetching external DTDs or entities.
            oXmlDoc.XmlResolver = Nothing
            Dim oStream As New IO.FileStream(strPath, IO.FileMode.Open, IO.FileAccess.Read)
            oXmlDoc.Load(oStream)
            Dim fNodelist As Xml.XmlNodeList = oXmlDoc.GetElementsByTagName("Fav")
            Dim i As Integer

            For i = 0 To fNodelist.Count - 1
                ' Fields are read by child position: child 0 holds the id compared here, and
                ' children 2 to 9 map to the eight boxes in the order below (child 1 is not read).
                ' The first matching Fav element wins because of Exit For.
                If fNodelist(i).ChildNodes.Item(0).InnerText.Trim = FavGUID Then
                    txtAkku.Text = fNodelist(i).ChildNodes.Item(2).InnerText.Trim & ""
                    txtAkkuNo.Text = fNodelist(i).ChildNodes.Item(3).InnerText.Trim & ""
                    txtHersteller.Text = fNodelist(i).ChildNodes.Item(4).InnerText.Trim & ""
                    txtInfo.Text = fNodelist(i).ChildNodes.Item(5).InnerText.Trim & ""
                    txtKunde.Text = fNodelist(i).ChildNodes.Item(6).InnerText.Trim & ""
                    txtProjekt.Text = fNodelist(i).ChildNodes.Item(7).InnerText.Trim & ""
                    txtReferenz.Text = fNodelist(i).ChildNodes.Item(8).InnerText.Trim & ""
                    txtTester.Text = fNodelist(i).ChildNodes.Item(9).InnerText.Trim & ""

                    Exit For
                End If
            Next

            ' The stream stays open during the whole search and is closed only after the loop.
            oStream.Close()
            oStream = Nothing

        End If
    End Sub

    Private Sub chkRemember_CheckedChanged(sender As Object, e As EventArgs) Handles chkRemember.CheckedChanged
        On Error Resume Next

        ' The Focused test means only a user's click is saved; the Checked values set in
        ' ucStep3b_Load also raise this event but are not written back.
        If chkRemember.Focused = True Then
            'Verwendet zum Merken der letzten Texteinträge!
            SaveSetting(Application.ProductName, "TXT", "Remember", chkRemember.CheckState)
        End If
    End Sub

End Class
