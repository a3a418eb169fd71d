''' <summary>
''' Final wizard step hosted by the frmNew in fN: it shows a summary of the settings held in
''' fN.frmM.clsDat, lets the user edit the Ri measurement current in an overlay panel, and offers
''' saving the settings as a favourite. On Next it writes four voltage sector thresholds into
''' clsDat, starts the measurement on fN.frmM and closes fN. fN must be assigned before any handler
''' runs. Every handler except the favourite link uses On Error Resume Next, so a failing line is
''' skipped and the next one still runs.
''' </summary>
Public Class ucStep4
    Public fN As frmNew

    Private Sub btnBack_Click(sender As Object, e As EventArgs) Handles btnBack.Click
        On Error Resume Next
        Call fN.Load_Step3b(False)
    End Sub

    ''' <summary>
    ''' Fills the summary labels from clsDat, so it must run after the earlier steps have filled
    ''' clsDat.
    ''' </summary>
    Public Sub Show_Zusammenfassung()
        On Error Resume Next
        lblH1.Text = getRMValue("String18") & ": " & fN.frmM.clsDat.Dev_ComPort
        lblChemSys.Text = Get_ChemSysName(fN.frmM.clsDat.Bat_Chemistry)
        lblNennU.Text = fN.frmM.clsDat.Bat_NennU & " V"
        lblNennC.Text = fN.frmM.clsDat.Bat_NennC & " mAh"
        lblCutOf.Text = FormatNumber(fN.frmM.clsDat.Discharge_CutOfU, 2) & " V"
        ' A discharge current of zero is shown as the localized text from String19 instead of "0
        ' A".
        If fN.frmM.clsDat.Discharge_Current = 0 Then
            lblCurrent.Text = getRMValue("String19") 'auto
        Else
            lblCurrent.Text = fN.frmM.clsDat.Discharge_Current & " A"
        End If
        ' Whole minutes only, e.g. 3725 sec gives Int(62.08) = 62 min.
        lblTime.Text = fN.frmM.clsDat.Discharge_Time & " sec. = " & Int(fN.frmM.clsDat.Discharge_Time / 60) & " min."
        lblRiCurrent.Text = fN.frmM.clsDat.Mess_RiCurrent & " mA"
        ' When the SETUP/Ri setting is true (the default is 0), the Ri current is locked and
        ' stored as "00000", the same five-digit format that lblReturn_Click writes.
        If GetSetting(Application.ProductName, "SETUP", "Ri", 0) Then
            lblRiCurrent.Enabled = False
            lblRiCurrent.Text = "0 mA"
            fN.frmM.clsDat.Mess_RiCurrent = "00000"
        Else
            lblRiCurrent.Enabled = True
        End If
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        On Error Resume Next

        ' The extra frmMain is only shown; the measurement below still starts on fN.frmM.
        If chkNewWindow.Checked = True Then
            Dim M As New frmMain
            M.Show()
        End If

        ' Sector thresholds and counters are written to clsDat before Start_Messung is called.
        Call ErzeugeSektoren()
        fN.frmM.Text = getRMValue("String20") & fN.frmM.clsDat.Dev_ComPort

        Call fN.frmM.Start_Messung(False)
        ' Without a measurement the change-current label is shown; otherwise the progress window
        ' is sized by the number of entries in ArrListStufen.
        If fN.frmM.clsDat.Mess_Art = enumMessArt.OHNE_MESSUNG Then
            fN.frmM.lblChangeCurrent.Visible = True
        Else
            Call fN.frmM.Show_StepProgressWindow(fN.frmM.clsDat.ArrListStufen.Count)
        End If

        ' Set before Close so the flag is already true while fN closes.
        fN.pressStartMessung = True
        fN.Close()
    End Sub

    Private Sub ErzeugeSektoren()
        On Error Resume Next

        'ab hier die Sektoren
        Dim U_SumCutOff As Double = fN.frmM.clsDat.Cell_CutOfU * fN.frmM.clsDat.Cell_Seriell
        Dim U_SumFull As Double = fN.frmM.clsDat.Cell_ChargeU * fN.frmM.clsDat.Cell_Seriell
        Dim GesDifferenz As Double = U_SumFull - U_SumCutOff
        ' The step is rounded to two decimals, so Sector3 plus one step can differ slightly from
        ' Sector4, which is set to the exact full voltage.
        Dim U_Difference As Double = FormatNumber(GesDifferenz / 4, 2)

        fN.frmM.clsDat.Mess_Sektor1U = U_SumCutOff + U_Difference
        fN.frmM.clsDat.Mess_Sektor2U = U_SumCutOff + U_Difference + U_Difference
        fN.frmM.clsDat.Mess_Sektor3U = U_SumCutOff + U_Difference + U_Difference + U_Difference
        fN.frmM.clsDat.Mess_Sektor4U = U_SumFull

        fN.frmM.clsDat.Mess_Sektor1Count = 0
        fN.frmM.clsDat.Mess_Sektor2Count = 0
        fN.frmM.clsDat.Mess_Sektor3Count = 0
        fN.frmM.clsDat.Mess_Sektor4Count = 0
    End Sub

    Private Sub Load_FarbSchema()
        On Error Resume Next

        Me.BackColor = Farbschema.FormPanelMainCol

        btnNext.BackColor = Farbschema.ButtonBgColNext
        btnNext.ForeColor = Farbschema.ButtonTextColNext
        btnBack.BackColor = Farbschema.ButtonBgColBack
        btnBack.ForeColor = Farbschema.ButtonTextColBack

        lblH1.ForeColor = Farbschema.FontCaptionCol

        lnkSaveAsFavorit.ForeColor = Farbschema.FontValueCol
        lnkSaveAsFavorit.LinkColor = Farbschema.FontValueCol

        Label9.ForeColor = Farbschema.FontValueCol
        Label11.ForeColor = Farbschema.FontValueCol
        Label13.ForeColor = Farbschema.FontValueCol
        Label3.ForeColor = Farbschema.FontValueCol
        Label5.ForeColor = Farbschema.FontValueCol
        Label7.ForeColor = Farbschema.FontValueCol

        lblChemSys.ForeColor = Farbschema.FontValueCol
        lblCurrent.ForeColor = Farbschema.FontValueCol
        lblCutOf.ForeColor = Farbschema.FontValueCol
        lblNennC.ForeColor = Farbschema.FontValueCol
        lblNennU.ForeColor = Farbschema.FontValueCol
        lblTime.ForeColor = Farbschema.FontValueCol
        lblRiCurrent.ForeColor = Farbschema.FontValueCol
        Label2.ForeColor = Farbschema.FontValueCol

        chkNewWindow.ForeColor = Farbschema.txtBoxFontCol

        Label6.ForeColor = Farbschema.FontValueCol
        Label4.ForeColor = Farbschema.FontValueCol
        Label1.ForeColor = Farbschema.FontValueCol

        lblReturn.ForeColor = Farbschema.FontValueCol
    End Sub

    Private Sub ucStep4_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' PanelRi is parked off-screen until lblRiCurrent_Click moves it to (2,0).
        PanelRi.Location = New Point(1500, 0)
        lnkSaveAsFavorit.Text = getRMValue("String51")
        Load_FarbSchema()
    End Sub

    Private Sub lblRiCurrent_Click(sender As Object, e As EventArgs) Handles lblRiCurrent.Click
        On Error Resume Next
        PanelRi.Location = New Point(2, 0)
        PanelRi.Visible = True
        TableLayoutPanel1.Visible = False
        ' Strips the unit, separators and spaces so the text box gets digits only, e.g. "500 mA"
        ' becomes "500".
        Dim tmp As String = lblRiCurrent.Text
        tmp = Replace(tmp, "mA", "")
        tmp = Replace(tmp, ",", "")
        tmp = Replace(tmp, ".", "")
        txtRi.Text = Replace(tmp, " ", "")
        fN.Text = getRMValue("String21")
    End Sub

    Private Sub lblReturn_Click(sender As Object, e As EventArgs) Handles lblReturn.Click
        On Error Resume Next
        Dim tmp As String
        ' Separators and minus signs are removed, not parsed, so "1,5" becomes 15 and "-200"
        ' becomes 200.
        tmp = Trim(txtRi.Text)
        tmp = Replace(tmp, ",", "")
        tmp = Replace(tmp, ".", "")
        tmp = Replace(tmp, "-", "")


        If IsNumeric(tmp) Then

            ' Caps the value at the device maximum in mA, e.g. a maximum of 2 A with an entry of
            ' 3000 stores "02000". PadLeft only pads: longer values keep all their digits.
            If Int(tmp) > fN.frmM.clsDat.Dev_MaxCurrent * 1000 Then
                Dim con As String = fN.frmM.clsDat.Dev_MaxCurrent * 1000
                txtRi.Text = con
                lblRiCurrent.Text = txtRi.Text & " mA"
                con = con.PadLeft(5, "0")
                fN.frmM.clsDat.Mess_RiCurrent = con
            Else
                lblRiCurrent.Text = tmp & " mA"
                Dim con As String = tmp
                con = con.PadLeft(5, "0")
                fN.frmM.clsDat.Mess_RiCurrent = con
            End If
        Else
            ' Non-numeric input restores the previously stored value.
            txtRi.Text = fN.frmM.clsDat.Mess_RiCurrent
            lblRiCurrent.Text = fN.frmM.clsDat.Mess_RiCurrent & " mA"
        End If

        PanelRi.Visible = False
        TableLayoutPanel1.Visible = True
        fN.Text = getRMValue("String22")
    End Sub

    Private Sub lnkSaveAsFavorit_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkSaveAsFavorit.LinkClicked
        Dim F As New frmSaveAsFavorit
        ' The dialog receives clsDat and fN so the favourite can be built from the current
        ' settings.
        F.clsDat = fN.frmM.clsDat
        F.frmN = fN

        F.BackColor = Farbschema.FormPanelMainCol
        F.btnCancel.BackColor = Farbschema.ButtonBgColBack
        F.btnCancel.ForeColor = Farbschema.ButtonTextColBack
        F.btnSave.BackColor = Farbschema.ButtonBgColNext
        F.btnSave.ForeColor = Farbschema.ButtonTextColNext

        lblH1.ForeColor = Farbschema.FontCaptionCol

        F.lblFavName.ForeColor = Farbschema.FontValueCol

        F.txtFavName.ForeColor = Farbschema.txtBoxFontCol

        ' The default name is built from the summary labels, so Show_Zusammenfassung should have
        ' filled them first.
        F.txtFavName.Text = lblNennU.Text & "/" & lblNennC.Text & " " & lblChemSys.Text & " » " & lblCurrent.Text & " ➥ " & lblCutOf.Text
        F.ShowDialog()
        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        F.Dispose()

    End Sub

    Private Sub lblH1_Click(sender As Object, e As EventArgs) Handles lblH1.Click
    End Sub
End Class
