' Runs a step-by-step dialog: device, battery, discharge parameters, optional information and
' summary. Each step is a user control hosted in Panel1. Every Load_Step method creates its
' control only once, docks it to fill, and brings it to the front, so earlier steps stay in the
' panel with their entered values when the user goes back. The steps read and write shared
' measurement data through frmM.clsDat, so frmM must be set before Load_Step2, Load_Step3 or
' Load_Step3b runs. When myFavGUID is set, steps 3 and 3b load that favourite. Closing without
' pressStartMessung resets frmM.ActionStatus.
Imports AD60_App

Public Class frmNew
    Public ucS1 As ucStep1
    Public ucS2 As ucStep2
    Public ucS3 As ucStep3
    Public ucS3b As ucStep3b
    Public ucS4 As ucStep4

    Public myFavGUID As String = ""
    Public frmM As frmMain
    Public pressStartMessung As Boolean = False


    ''' <summary>
    ''' On Error Resume Next skips any failing statement and carries on, so a failure leaves the
    ''' step partly set up instead of raising an exception.
    ''' </summary>
    Sub Load_Step1()
        'Step1
        On Error Resume Next
        If ucS1 Is Nothing Then
            ucS1 = New ucStep1
            ucS1.fN = Me
            ucS1.Dock = DockStyle.Fill
            Panel1.Controls.Add(ucS1)
        End If
        ucS1.BringToFront()
        Me.Text = "Device"
    End Sub
    ''' <summary>
    ''' Shows the battery step; reset puts the battery system choice back to its first entry, but
    ''' only when the control already exists, because a new control starts with its own defaults.
    ''' </summary>
    Sub Load_Step2(Optional reset As Boolean = False)
        'Step2
        On Error Resume Next
        If ucS2 Is Nothing Then
            ucS2 = New ucStep2
            ucS2.fN = Me
            ucS2.Dock = DockStyle.Fill
            Panel1.Controls.Add(ucS2)
        Else
            If reset Then
                ucS2.cboAkkusystem.SelectedIndex = 0
            End If

        End If
        ucS2.BringToFront()
        Me.Text = "Battery"

        '-----------------------------------------------------------------
        ' Nennkapazität laden
        '-----------------------------------------------------------------
        If frmM.clsDat.Dev_SerialNo = GetSetting(Application.ProductName, "LAST", "SN") Then
            ' The last battery values are restored only when the device serial number equals the
            ' stored one, so settings saved for another device are not used; this runs after the
            ' reset and overrides it.
            ucS2.cboAkkusystem.SelectedIndex = GetSetting(Application.ProductName, "LAST", "SYS", 0)
            ucS2.cboVoltage.SelectedIndex = GetSetting(Application.ProductName, "LAST", "U", 0)
            ucS2.txtNennC.Text = GetSetting(Application.ProductName, "LAST", "CAP")
            ucS2.txtNennWh.Text = GetSetting(Application.ProductName, "LAST", "WH")
            ucS2.btnNext.Focus()
        End If


    End Sub
    Sub Load_Step3()
        ' discharge current
        On Error Resume Next

        Dim lBatVoltage As Double
        Dim lMaxStrom As Integer
        ' The highest current allowed by the watt limit uses the full-charge pack voltage. Voltage
        ' only falls during discharge, so this is the worst case. For example, 4 × 4.2 V = 16.8 V,
        ' and 100 W / 16.8 V = 5.95, which stores as 6 and is then capped at Dev_MaxCurrent. A
        ' zero voltage makes the conversion fail, leaving lMaxStrom at 0.
        lBatVoltage = frmM.clsDat.Cell_Seriell * frmM.clsDat.Cell_ChargeU
        lMaxStrom = frmM.clsDat.Dev_MaxWatt / lBatVoltage
        If lMaxStrom > frmM.clsDat.Dev_MaxCurrent Then lMaxStrom = frmM.clsDat.Dev_MaxCurrent
        frmM.clsDat.Discharge_MaxCurrent = lMaxStrom

        Me.Text = "Discharge Parameter"

        '-----------------------------------------------------------------
        '             Step 3
        '-----------------------------------------------------------------
        If ucS3 Is Nothing Then
            ucS3 = New ucStep3
            ucS3.fN = Me
            ucS3.Dock = DockStyle.Fill
            Panel1.Controls.Add(ucS3)
        End If

        ucS3.BringToFront()
        ucS3.lblMaxA.Text = CStr(lMaxStrom) & "A"

        ' Cut-off voltage for the pack is cells × per-cell cut-off; for example, 4 × 3.0 gives
        ' "12.00", kept in Tag and shown in the text box.
        ucS3.txtAbschaltU1.Tag = FormatNumber((frmM.clsDat.Cell_Seriell * frmM.clsDat.Cell_CutOfU), 2)
        ucS3.txtAbschaltU1.Text = CStr(ucS3.txtAbschaltU1.Tag)

        '-----------------------------------------------------------------
        ' if rindernennkapazität < maxstrom, rindernennkapazität default wert
        ' sonst maxstrom default wert
        '-----------------------------------------------------------------
        Dim dCap_2 As Double
        Dim dCap_1 As Double
        Dim dCap_05 As Double

        ' Bat_NennC is divided by 1000 to get amperes, so 2500 gives 0.5C = 1.25, 1C = 2.5 and 2C
        ' = 5.
        dCap_05 = ((frmM.clsDat.Bat_NennC / 1000) / 2)
        ucS3.rdb_05C.Tag = dCap_05

        dCap_1 = (frmM.clsDat.Bat_NennC / 1000)
        ucS3.rdb_1C.Tag = dCap_1

        dCap_2 = ((frmM.clsDat.Bat_NennC / 1000) * 2)
        ucS3.rdb_2C.Tag = dCap_2

        ucS3.rdb_Max.Tag = lMaxStrom

        ' The Custom option defaults to half the limit, for example 6 → "3.00"; the branches below
        ' may replace this with the full limit.
        ucS3.rdb_Custom.Tag = FormatNumber(lMaxStrom / 2, 2)
        ucS3.rdb_Custom.Checked = True

        '----------------------------------------
        ' Checken, ob aktueller strom > maxstrom
        '        ist wenn, set voreinstellung auf maxstrom zurück
        '----------------------------------------

        If dCap_05 > lMaxStrom Then
            ' The checks run from the lowest rate up. The first rate above the limit disables
            ' itself, every higher preset and Max, and Custom takes the limit. Here even 0.5C is
            ' too high, so only Custom remains.
            ucS3.rdb_05C.Enabled = False
            ucS3.rdb_1C.Enabled = False
            ucS3.rdb_2C.Enabled = False
            ucS3.rdb_Max.Enabled = False
            ucS3.rdb_Custom.Enabled = True
            ucS3.rdb_Custom.Tag = lMaxStrom
            ucS3.rdb_Custom.Checked = True
            ucS3.txtAmpere.Text = lMaxStrom
        ElseIf dCap_1 > lMaxStrom Then
            ' Only 0.5C fits; for example, a 5000 capacity against a limit of 6 reaches the next
            ' branch instead, because 2.5 and 5 fit but 10 does not.
            ucS3.rdb_05C.Enabled = True
            ucS3.rdb_1C.Enabled = False
            ucS3.rdb_2C.Enabled = False
            ucS3.rdb_Max.Enabled = False
            ucS3.rdb_Custom.Enabled = True
            ucS3.rdb_Custom.Tag = lMaxStrom
            ucS3.rdb_Custom.Checked = True
            ucS3.txtAmpere.Text = lMaxStrom

        ElseIf dCap_2 > lMaxStrom Then
            ucS3.rdb_05C.Enabled = True
            ucS3.rdb_1C.Enabled = True
            ucS3.rdb_2C.Enabled = False
            ucS3.rdb_Max.Enabled = False
            ucS3.rdb_Custom.Enabled = True

            ucS3.rdb_Custom.Tag = lMaxStrom
            ucS3.rdb_Custom.Checked = True
            ucS3.txtAmpere.Text = lMaxStrom

        Else
            ' Every preset fits the limit, for example 1.25, 2.5 and 5 against 6, so all presets
            ' are enabled and 0.5C is selected. Only this branch sets the Ri current, the panel
            ' layout and the favourite.
            ucS3.rdb_05C.Enabled = True
            ucS3.rdb_1C.Enabled = True
            ucS3.rdb_2C.Enabled = True
            ucS3.rdb_Max.Enabled = True

            ucS3.rdb_05C.Checked = True

            Dim mCap As String
            Dim mMaxStr As Integer

            mCap = CStr(frmM.clsDat.Bat_NennC)
            ' The Ri current is the capacity value capped at Dev_MaxCurrent × 1000; for example,
            ' 2500 with a 2 A device becomes 2000. CShort fails above 32767, and On Error Resume
            ' Next then leaves Mess_RiCurrent unchanged.
            mMaxStr = CInt(frmM.clsDat.Dev_MaxCurrent) * 1000
            If frmM.clsDat.Bat_NennC > mMaxStr Then mCap = mMaxStr
            mCap = mCap.PadLeft(5, "0")
            frmM.clsDat.Mess_RiCurrent = CShort(mCap)

            ' The CustomSteps setting picks which panel sits at x = 10; the other is placed at x =
            ' 1000, outside the normal view.
            If GetSetting(Application.ProductName, "SETUP", "CustomSteps", 0) = 0 Then

                ucS3.Panel1.Location = New Point(10, 35)
                ucS3.Panel2.Location = New Point(1000, 35)
            Else
                ucS3.Panel1.Location = New Point(1000, 35)
                ucS3.Panel2.Location = New Point(10, 35)
            End If

            If myFavGUID <> "" Then
                ucS3.Load_Favorit(myFavGUID)
            End If

        End If

    End Sub
    ''' <summary>
    ''' Shows the optional-information step. With closeForm it acts as a single edit page: Next
    ''' reads "OK" with Tag 0, Back is hidden, and the fields are filled from the current clsDat
    ''' values. Otherwise Tag is left empty.
    ''' </summary>
    Sub Load_Step3b(Optional ByVal closeForm As Boolean = False)
        '-----------------------------------------------------------------
        'Step 3b
        '-----------------------------------------------------------------
        On Error Resume Next
        If ucS3b Is Nothing Then
            ucS3b = New ucStep3b
            ucS3b.fN = Me
            ucS3b.Dock = DockStyle.Fill
            Panel1.Controls.Add(ucS3b)
        End If

        ucS3b.BringToFront()

        If closeForm = True Then
            ucS3b.btnNext.Tag = 0
            ucS3b.btnNext.Text = "OK"
            ucS3b.btnBack.Visible = False

            ucS3b.txtAkkuNo.Text = frmM.clsDat.Opt_ArtNr
            ucS3b.txtAkku.Text = frmM.clsDat.Opt_AkkuName
            ucS3b.txtHersteller.Text = frmM.clsDat.Opt_Hersteller
            ucS3b.txtInfo.Text = frmM.clsDat.Opt_Infos
            ucS3b.txtKunde.Text = frmM.clsDat.Opt_Kunde
            ucS3b.txtProjekt.Text = frmM.clsDat.Opt_Projekt
            ucS3b.txtReferenz.Text = frmM.clsDat.Opt_RefNr
            ucS3b.txtTester.Text = frmM.clsDat.Opt_Tester

        Else
            ucS3b.btnNext.Tag = ""
        End If

        Me.Text = "Optional Information"


        ' The favourite is loaded after the fields have been filled, so it runs on top of any
        ' values copied from clsDat.
        If myFavGUID <> "" Then
            ucS3b.Load_Favorit(myFavGUID)
        End If

    End Sub
    Sub Load_Step4()
        'Step4
        On Error Resume Next
        If ucS4 Is Nothing Then
            ucS4 = New ucStep4
            ucS4.fN = Me
            ucS4.Dock = DockStyle.Fill
            Panel1.Controls.Add(ucS4)
        End If

        ucS4.BringToFront()
        Me.Text = "Summary"
        ' The summary is rebuilt on every visit, so it reflects changes made in earlier steps
        ' after the first display.
        ucS4.Show_Zusammenfassung()

    End Sub


    ''' <summary>
    ''' Restores the saved window size and applies the shared colour scheme to the form and its step
    ''' panel.
    ''' </summary>
    Private Sub frmNew_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ModulePublic.GetFormSize(Me)
        Me.BackColor = ModulePublic.Farbschema.FormBgCol
        Panel1.BackColor = ModulePublic.Farbschema.FormMenueCol
    End Sub

    Private Sub frmNew_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Stores the window size so the next frmNew_Load can restore it.
        ModulePublic.SaveFormSize(Me)

    End Sub

    Private Sub frmNew_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' When the dialog closes without a measurement start, frmM.ActionStatus goes back to 0; a
        ' started measurement keeps its status.
        If pressStartMessung = False Then frmM.ActionStatus = 0
    End Sub
End Class
