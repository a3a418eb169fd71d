Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms.DataVisualization.Charting

' A .ad60 file opened through frmMain.Open_New_Chart: its sectors in the pie chart. JobTests opens
' this file for the chart controls (J19) and the report page (J20).
Public Class ChartTests

    ' Rows are mA;V;seconds;mAh;Wh;avgV;temp;Ri, as a run writes them.
    Friend Shared Function WriteAd60(Optional id As String = "1") As String
        ' Only these keys get real values; every other element is written as "1". The four sector
        ' counts sum to 120, which the pie test divides by. In "array" each "#" starts a row of
        ' eight ";"-separated fields, so it holds three readings.
        Dim given As New Dictionary(Of String, String) From {
            {"Cell_CutOfU", "3.0"}, {"Cell_ChargeU", "4.2"}, {"Cell_Seriell", "3"}, {"Mess_Time", "3"},
            {"Mess_Sektor1Count", "30"}, {"Mess_Sektor2Count", "50"}, {"Mess_Sektor3Count", "20"}, {"Mess_Sektor4Count", "20"},
            {"array", "500;12.60;0;0;0;12.600;0;40#2000;12.10;1;1;0.01;12.350;0;41#2000;11.50;2;1;0.02;12.067;0;42"}}
        ' This is split on single spaces, so one extra space would add an element with an empty
        ' name. None of these names is also a key of given, so each element is written once.
        Dim names = "lang ID_GUID Bat_Chemistry Bat_NennC Bat_NennU Bat_NennWh Cell_NennU Dev_ComPort Dev_MaxCurrent " &
            "Dev_MaxVolt Dev_MaxWatt Dev_Name Dev_SerialNo Discharge_Current Discharge_CutOfU Discharge_EndTime " &
            "Discharge_MaxCurrent Discharge_StartTime Discharge_Time Mess_API Mess_AVGC Mess_AVGU Mess_Capacity " &
            "Mess_CapacityPrz Mess_Current Mess_Ri Mess_EnergyPrz Mess_Energy Mess_RiCurrent Mess_RiDropU Mess_RiTime " &
            "Mess_Sektor1U Mess_Sektor2U Mess_Sektor3U Mess_Sektor4U Mess_StartU Mess_Voltage Opt_AkkuName Opt_ArtNr " &
            "Opt_Hersteller Opt_Infos Opt_Kunde Opt_Projekt Opt_RefNr Opt_Tester Mess_EofOffVoltage Mess_CutOffVoltage Mess_CurrentRatio Mess_Art Prog_String"
        Dim m As New XElement("Messung")
        For Each n In names.Split(" "c).Concat(given.Keys)
            m.Add(New XElement(n, If(given.ContainsKey(n), given(n), "1")))
        Next
        ' Callers that need several distinct files pass different ids.
        m.Element("ID_GUID").Value = id
        ' GetTempFileName creates an empty file, which Save then overwrites. InEnglish deletes it
        ' after the job.
        Dim file = Path.GetTempFileName()
        Call New XElement("Messungen", m).Save(file)
        Return file
    End Function

    Friend Sub InEnglish(job As Action(Of frmMain, String))
        Dim old = Thread.CurrentThread.CurrentCulture
        ' With en-US, the "." decimals written above parse as expected and the labels format as
        ' the asserts expect. The Finally block restores the earlier culture even when the job
        ' throws.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
        Dim file = WriteAd60()
        Try
            ' The Using block disposes the form before the Finally block deletes the file it
            ' opened.
            Using f As New frmMain
                f.Open_New_Chart(file)
                job(f, file)
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = old
            IO.File.Delete(file)
        End Try
    End Sub

    <Fact>
    Public Sub OpenNewChart_SectorPieShowsRoundedShares()
        InEnglish(Sub(f, file)
                      ' 30, 50, 20, 20 of 120 as rounded percentages, one point per sector
                      Dim pie = CType(f.PanelChart.Controls("Chart2"), Chart).Series(0)
                      ' For example, 50/120 = 41.67 rounds to 42 and 20/120 = 16.67 rounds to 17,
                      ' while 30/120 is exactly 25.
                      Assert.Equal({25.0, 42.0, 17.0, 17.0}, pie.Points.Select(Function(p) p.YValues(0)).ToArray())
                      Assert.StartsWith("42% (", pie.Points(1).AxisLabel)
                  End Sub)
    End Sub
End Class
