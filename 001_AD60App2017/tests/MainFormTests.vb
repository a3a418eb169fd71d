Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Threading

' The main window (J1), saving a run (J15) and the number format box (J24).
Public Class MainFormTests

    <Fact>
    Public Sub Start_LoadsWindowWithMenuTextsAndCulture()
        Using f As New frmMain
            f.Show()
            Application.DoEvents()
            For Each l As Label In {f.lblNew, f.lblOpen, f.lblStartStop, f.lblChangeChart, f.lblChangeCurrent, f.lblChartSeries,
                                    f.lblViewStepProgress, f.lblCompare, f.lblSave, f.lblPrint, f.lblPrintControl, f.lblSetup,
                                    f.lblLanguange, f.lblLoadColor, f.lblEditData, f.lblLegend, f.lblDebug}
                Assert.NotEqual("", l.Text)
            Next
            Assert.Equal(CultureInfo.CurrentCulture.Name, f.lblBottom_Lang.Text)
            Assert.Equal(2, f.ComboBox1.Items.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Save_WritesAd60ThatOpensAgain_AndCsv()
        Dim ad60 As String = Path.GetTempFileName(), csv As String = Path.GetTempFileName()
        Using f As New frmMain, g As New frmMain
            f.clsDat = New ClassData With {.ID_GUID = "g1", .ID_Lang = "en-US", .Bat_NennC = 2000, .Bat_NennU = 3.7, .Bat_NennWh = 7.4, .Discharge_Time = 3600, .Mess_Capacity = 1800, .Mess_Time = 2, .Opt_AkkuName = "cell A"}
            Dim rows As ArrayList = GetType(frmMain).GetField("myAL", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)
            rows.Add("4100;1000;1;0;0;0;0;50") : rows.Add("4000;1000;2;0;0;0;0;50")
            Dim save = Sub(name As String, file As String) GetType(frmMain).GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {file})
            save("Save_Messung", ad60)
            g.Open_New_Chart(ad60)
            Assert.Equal(2000, g.clsDat.Bat_NennC)
            Assert.Equal(1800.0, g.clsDat.Mess_Capacity)
            Assert.Equal("cell A", g.clsDat.Opt_AkkuName)
            Assert.Equal(2, g.Series2.Points.Count)
            save("Save2CSV", csv) ' the rows of the run itself
            Dim lines = File.ReadAllLines(csv).Where(Function(s) s <> "").ToArray()
            Assert.Equal({"Current;Voltage;Time;Capacity;Wh;AVG-Voltage;Temp;Ri;Date", "4100;1000;1;0;0;0;0;50", "4000;1000;2;0;0;0;0;50"}, lines)
        End Using
        File.Delete(ad60) : File.Delete(csv)
    End Sub

    <Fact>
    Public Sub NumberFormatBox_SwitchesCulture()
        Dim before As CultureInfo = Thread.CurrentThread.CurrentCulture
        Try
            Using f As New frmMain
                f.ComboBox1.SelectedIndex = 0
                Assert.Equal("de-DE", Thread.CurrentThread.CurrentCulture.Name)
                f.ComboBox1.SelectedIndex = 1
                Assert.Equal("en-US", Thread.CurrentThread.CurrentCulture.Name)
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = before
        End Try
    End Sub
End Class
