' The new-measurement wizard (frmNew and its steps), walked through frmNew.Load_Step1..4 as the
' main window's New does; the wizard reads and writes the main window's clsDat.
Public Class WizardTests

    Private Function NewWizard() As frmNew
        ' Settings the steps read (constant current, no required fields), as a first start has them,
        ' under the app's name (Mono names the settings after the calling assembly here).
        Dim app As String = Reflection.CustomAttributeExtensions.GetCustomAttribute(Of Reflection.AssemblyProductAttribute)(GetType(frmNew).Assembly).Product
        SaveSetting(app, "SETUP", "CustomSteps", "0")
        SaveSetting(app, "SETUP", "Pflichtfelder", "False")
        Dim m As New frmMain With {.clsDat = New ClassData With {.ID_GUID = Guid.NewGuid.ToString}}
        Dim f As New frmNew With {.frmM = m}
        f.Load_Step1()
        f.Show()
        ' What step 1's device test reads (step 1 clears it when it lists the ports).
        With m.clsDat
            .Dev_MaxVolt = 60 : .Dev_MaxCurrent = 10 : .Dev_MaxWatt = 100 : .Dev_SerialNo = "T-" & Guid.NewGuid.ToString
        End With
        Return f
    End Function

    Private Sub Raise(c As Control, onEvent As String)
        GetType(Control).GetMethod(onEvent, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {EventArgs.Empty})
    End Sub

    ' Step 2 with Li-Ion (3.6 V a cell), 4 cells (14.4 V), capacity entered in mAh.
    Private Function AtBattery(f As frmNew, mAh As String) As ucStep2
        f.Load_Step2(True)
        f.ucS2.cboAkkusystem.SelectedIndex = 1
        f.ucS2.cboVoltage.SelectedIndex = 4
        f.ucS2.rdb_mAh.Checked = True
        f.ucS2.txtNennC.Text = mAh
        Return f.ucS2
    End Function

    <Fact>
    Public Sub EachStep_IsCreatedAndLoaded()
        Dim f As frmNew = NewWizard()
        f.Load_Step1()
        Assert.Same(f.ucS1, f.Panel1.Controls(0))
        ' The open voltage stands beside its caption.
        Assert.Equal(f.ucS1.Label5.Top, f.ucS1.lblBattVoltage.Top)
        f.Load_Step2()
        Assert.Same(f.ucS2, f.Panel1.Controls(0))
        f.Load_Step3()
        Assert.Same(f.ucS3, f.Panel1.Controls(0))
        f.Load_Step3b()
        Assert.Same(f.ucS3b, f.Panel1.Controls(0))
        ' The nested table is laid out: the article box sits right of the item number box.
        Assert.True(f.ucS3b.txtAkku.Left > f.ucS3b.txtAkkuNo.Right)
        f.Load_Step4()
        Assert.Same(f.ucS4, f.Panel1.Controls(0))
        Assert.Equal("0 mAh", f.ucS4.lblNennC.Text)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub Battery_MahAndWhFollowEachOther_NextAbove100mAh()
        Dim f As frmNew = NewWizard()
        Dim s As ucStep2 = AtBattery(f, "2600")
        Assert.Equal(FormatNumber(37.44, 2), s.txtNennWh.Text)
        Assert.True(s.btnNext.Enabled)
        s.txtNennC.Text = "100"
        Assert.False(s.btnNext.Enabled)

        s.rdb_Wh.Checked = True
        s.txtNennWh.Text = "36"
        Assert.Equal("2500", s.txtNennC.Text)
        Assert.True(s.btnNext.Enabled)

        s.btnNext.PerformClick()
        Assert.Equal(2500, f.frmM.clsDat.Bat_NennC)
        Assert.Equal(4S, f.frmM.clsDat.Cell_Seriell)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub Favourite_SavedFromStep4_AppliedInSteps2To3b()
        Dim favFile As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(frmNew).Assembly.Location), "myAD60Fav.xml")
        IO.File.Delete(favFile)
        Dim f As frmNew = NewWizard()
        AtBattery(f, "3000").btnNext.PerformClick()
        f.ucS3.rdb_Custom.Checked = True
        f.ucS3.txtAmpere.Text = "2.5"
        f.ucS3.btnNext.PerformClick()
        f.ucS3b.txtAkku.Text = "Pack A"
        f.ucS3b.btnNext.PerformClick()
        Dim sv As New frmSaveAsFavorit With {.clsDat = f.frmM.clsDat, .frmN = f}
        ' The dialog writes beside the start program; under the test host that is not the app's folder.
        GetType(frmSaveAsFavorit).GetField("FilePfad", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(sv, favFile)
        sv.Show()
        sv.txtFavName.Text = "fav one"
        sv.btnSave.PerformClick()
        Assert.True(IO.File.Exists(favFile))
        f.Dispose()

        ' A new wizard: the favourite is listed, chosen, and Next applies it.
        f = NewWizard()
        Dim s As ucStep2 = AtBattery(f, "")
        Raise(s.lblShowFavorits, "OnClick")
        Assert.Equal("fav one", s.ListView1.Items(0).Text)
        s.ListView1.Items(0).Focused = True
        s.ListView1.Items(0).Selected = True
        Raise(s.ListView1, "OnDoubleClick")
        Assert.True(s.TableLayoutPanel1.Visible)
        s.btnNext.PerformClick()
        Assert.Equal(3000, f.frmM.clsDat.Bat_NennC)
        Assert.Equal(FormatNumber(14.4, 1), s.cboVoltage.Text)
        Assert.True(f.ucS3.rdb_Custom.Checked)
        Assert.Equal(2.5, CDbl(f.ucS3.txtAmpere.Text))
        f.ucS3.btnNext.PerformClick()
        Assert.Equal("Pack A", f.ucS3b.txtAkku.Text)
        ' Chosen, then the list hidden: Next keeps what is entered by hand.
        Dim byHand As frmNew = NewWizard()
        Dim s2 As ucStep2 = AtBattery(byHand, "2000")
        Raise(s2.lblShowFavorits, "OnClick")
        s2.ListView1.Items(0).Focused = True
        s2.ListView1.Items(0).Selected = True
        Raise(s2.lblShowFavorits, "OnClick")
        s2.btnNext.PerformClick()
        Assert.Equal(2000, byHand.frmM.clsDat.Bat_NennC)
        byHand.Dispose()
        ' Delete on the list removes the focused favourite from the file.
        GetType(Control).GetMethod("OnKeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(s.ListView1, {New KeyEventArgs(Keys.Delete)})
        Assert.Equal(0, s.ListView1.Items.Count)
        Assert.DoesNotContain("fav one", IO.File.ReadAllText(favFile))
        f.Dispose()
        IO.File.Delete(favFile)
    End Sub

    ' Step 3 for 4 Li-Ion cells (16.8 V full, 10 V cut-off) of mAh.
    Private Function AtDischarge(mAh As Integer) As frmNew
        Dim f As frmNew = NewWizard()
        With f.frmM.clsDat
            .Cell_Seriell = 4 : .Cell_ChargeU = 4.2 : .Cell_CutOfU = 2.5 : .Bat_NennC = mAh
        End With
        f.Load_Step3()
        Return f
    End Function

    <Fact>
    Public Sub DischargeCurrent_PresetsCapAndCustomLimit()
        Dim f As frmNew = AtDischarge(2600)
        ' 100 W / 16.8 V gives 6 A; 0.5C is 1.3 A and is chosen.
        Assert.Equal("6A", f.ucS3.lblMaxA.Text)
        Assert.True(f.ucS3.rdb_05C.Checked)
        Assert.Equal(1.3, CDbl(f.ucS3.txtAmpere.Text))
        Assert.Equal("120 Min.", f.ucS3.lblVal_DischargeTimeKonstant.Text)
        f.ucS3.rdb_Custom.Checked = True
        f.ucS3.txtAmpere.Text = "8"
        Assert.Equal(6.0, CDbl(f.ucS3.txtAmpere.Text))
        f.ucS3.btnNext.PerformClick()
        Assert.Equal(6.0, f.frmM.clsDat.Discharge_Current)
        Assert.Equal(10.0, f.frmM.clsDat.Discharge_CutOfU)
        f.Dispose()

        ' 0.5C above the limit: only a custom current, set to the limit.
        f = AtDischarge(20000)
        Assert.False(f.ucS3.rdb_05C.Enabled)
        Assert.True(f.ucS3.rdb_Custom.Checked)
        Assert.Equal("6", f.ucS3.txtAmpere.Text)
        ' back in step 2 to a capacity that fits: the presets are offered again
        f.frmM.clsDat.Bat_NennC = 2600
        f.Load_Step3()
        Assert.True(f.ucS3.rdb_05C.Enabled And f.ucS3.rdb_Max.Enabled)
        f.Dispose()
    End Sub

    ' J6: the shipped table (a zero row and one hour at 1000 mA) with the hour duplicated twice and
    ' once deleted; each duplicate and delete recomputes the totals that step 4 shows, and a
    ' cleared grid is no program at all.
    <Fact>
    Public Sub StepProgram_DuplicateAndDeleteRecomputeTotals_ClearedGridRefused()
        Dim f As frmNew = AtDischarge(2600)
        Dim s As ucStep3 = f.ucS3
        Dim fav As String = DataFileTests.ShippedTableFavourite()
        s.Load_Favorit("0")
        IO.File.Delete(fav)
        s.DataGridView1.CurrentCell = s.DataGridView1.Rows(1).Cells(1)
        s.StufenDuplizierenToolStripMenuItem.PerformClick()
        Assert.Equal("02:00:00", s.lblVal_DischargeTime.Text)
        Assert.Equal("2000 mA", s.lblVal_mAh.Text)
        s.DataGridView1.CurrentCell = s.DataGridView1.Rows(1).Cells(1)
        s.StufenDuplizierenToolStripMenuItem.PerformClick()
        Assert.Equal("03:00:00", s.lblVal_DischargeTime.Text)
        s.DataGridView1.CurrentCell = s.DataGridView1.Rows(1).Cells(1)
        s.StufeLöschenToolStripMenuItem.PerformClick()
        ' the two hours left, the duplicate among them
        Assert.Equal("02:00:00", s.lblVal_DischargeTime.Text)
        s.btnNext.PerformClick()
        f.ucS3b.btnNext.PerformClick()
        Assert.StartsWith("7200 sec.", f.ucS4.lblTime.Text)

        f.Load_Step3()
        s.GridLeerenToolStripMenuItem.PerformClick()
        f.frmM.clsDat.Mess_Art = 0
        s.btnNext.PerformClick()
        Assert.Same(s, f.Panel1.Controls(0))
        Assert.Equal(0S, f.frmM.clsDat.Mess_Art)
        f.Dispose()
    End Sub
End Class
