' Handles the main form's label clicks for the charts, saving, setup, step progress and printing.
' Load_Chart2 turns the four sector counts in clsDat into percentage slices with voltage-range
' labels and then calls Change_Chart2View, which styles the slices from the number kept in
' Chart2.Tag. lblChartSeries_Click advances that Tag and stores it in the registry. Chart1 and
' Chart2 are shown one at a time, and several handlers branch on which one is visible.
Imports System.Windows.Forms.DataVisualization.Charting
Imports System.Drawing.Printing

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Chart Events"

    Private Sub lblLegend_Click(sender As Object, e As EventArgs) Handles lblLegend.Click
        If Not Chart1.Legends("Legend1").Enabled Then
            Chart1.Legends("Legend1").Enabled = True
        Else
            Chart1.Legends("Legend1").Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Whole-number bands 0–50, 51–70 and 71–89 each get their own resource text; values above 89
    ''' or below 0 fall to the Else text.
    ''' </summary>
    Private Function Get_Result(WhPrz As Double) As String
        Select Case WhPrz
            Case 0 To 50
                Get_Result = getRMValue("lblResult_Result0to50")
            Case 51 To 70
                Get_Result = getRMValue("lblResult_Result51to70")
            Case 71 To 89
                Get_Result = getRMValue("lblResult_Result71to89")
            Case Else
                Get_Result = getRMValue("lblResult_ResultElse")
        End Select
    End Function

    Private Sub lblSave_Click(sender As Object, e As EventArgs) Handles lblSave.Click
        ' Errors here do not propagate, so the native-format branch reads Err itself after
        ' Save_Messung.
        On Error Resume Next
        Dim f As New SaveFileDialog
        f.Filter = "ad60|*.ad60|CSV|*.csv"
        f.FilterIndex = 1

        ' The setting defaults to "1", so a name is suggested unless the setting was turned off.
        ' The name joins article number, pack name, project and info with underscores.
        If GetSetting(Application.ProductName, "SETUP", "chkGenerateSaveName", "1") Then
            f.FileName = Trim(normalize(clsDat.Opt_ArtNr & "_" & clsDat.Opt_AkkuName & "_" & clsDat.Opt_Projekt & "_" & clsDat.Opt_Infos))
        End If

        If f.ShowDialog() <> DialogResult.OK Then Exit Sub
        If f.FileName <> "" Then
            ' FilterIndex is 1-based and follows the Filter order: 1 is .ad60 and 2 is CSV.
            Select Case f.FilterIndex
                Case 3
                    Exit Sub
                Case 1
                    Err.Clear()
                    Save_Messung(f.FileName)
                    ' ActionStatus becomes 4 only after a native-format save that succeeded, not
                    ' after a CSV export; a failed save is shown.
                    If Err.Number = 0 Then ActionStatus = 4 Else MsgBox(Err.Description, MsgBoxStyle.Exclamation)
                Case 2
                    Save2CSV(f.FileName)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' While Chart2 is shown, each click changes its style. Otherwise a series window opens with
    ''' its boxes preset from Series1 and Series2.
    ''' </summary>
    Private Sub lblChartSeries_Click(sender As Object, e As EventArgs) Handles lblChartSeries.Click
        If Chart2.Visible Then
            ' Tag cycles 1, 2, 3, 4 and back to 1, because 5 is reset at once. The value is saved
            ' under LAST/Chart2.
            Chart2.Tag += 1
            If Chart2.Tag = 5 Then Chart2.Tag = 1
            Change_Chart2View()
            SaveSetting(Application.ProductName, "LAST", "Chart2", Chart2.Tag)
        Else
            Dim f As New frmChartSeries
            f.frm = Me
            f.CheckBox1.Checked = Series1.Enabled
            f.CheckBox6.Checked = Series2.Enabled
            f.TopMost = True
            f.Show()
        End If
    End Sub

    ''' <summary>
    ''' Swapping both Visible flags keeps exactly one chart shown.
    ''' </summary>
    Private Sub lblChangeChart_Click(sender As Object, e As EventArgs) Handles lblChangeChart.Click
        If Chart1.Visible Then
            Chart2.Visible = True
            Chart1.Visible = False
        Else
            Chart1.Visible = True
            Chart2.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' 0 or 1 gives a pie with joined slices and 2 a pie with every slice pulled out. 3 gives a
    ''' doughnut that keeps the points' existing Exploded state, 4 a doughnut with joined slices,
    ''' and 5 a stacked column.
    ''' </summary>
    Private Sub Change_Chart2View()
        Select Case Chart2.Tag
            Case 0, 1
                Chart2.Series(0).ChartType = DataVisualization.Charting.SeriesChartType.Pie
                Chart2.Series(0)("PieLabelStyle") = "Inside"
                For Each p In Chart2.Series(0).Points
                    p("Exploded") = "false"
                Next
            Case 2
                Chart2.Series(0).ChartType = DataVisualization.Charting.SeriesChartType.Pie
                Chart2.Series(0)("PieLabelStyle") = "Inside"
                For Each p In Chart2.Series(0).Points
                    p("Exploded") = "true"
                Next
            Case 3
                Chart2.Series(0).ChartType = DataVisualization.Charting.SeriesChartType.Doughnut
                Chart2.Series(0)("PieLabelStyle") = "Inside"
            Case 4
                Chart2.Series(0).ChartType = DataVisualization.Charting.SeriesChartType.Doughnut
                Chart2.Series(0)("PieLabelStyle") = "Inside"
                For Each p In Chart2.Series(0).Points
                    p("Exploded") = "false"
                Next
            Case 5
                Chart2.Series(0).ChartType = DataVisualization.Charting.SeriesChartType.StackedColumn
        End Select
    End Sub

    Private Sub Load_Chart2()

        Dim Sector1Perc, Sector2Perc, Sector3Perc, Sector4Perc As Short
        Dim SumSektor As Integer
        Const eps_volt As Double = 0.1

        Chart2.Legends(0).Enabled = True
        Chart2.Series(0).ChartType = DataVisualization.Charting.SeriesChartType.Pie

        ' Pack voltages are per-cell voltages times the number of cells in series.
        Chart2.Titles(0).Text = getRMValue("String32") & " " & FormatNumber(clsDat.Cell_CutOfU * clsDat.Cell_Seriell, 1) & "V " & getRMValue("String33") & " " & FormatNumber(clsDat.Cell_ChargeU * clsDat.Cell_Seriell, 1) & "V"
        Chart2.Titles(0).ForeColor = lblVal_IstVoltage.ForeColor

        Chart2.ChartAreas(0).Area3DStyle.Enable3D = True

        SumSektor = clsDat.Mess_Sektor1Count + clsDat.Mess_Sektor2Count + clsDat.Mess_Sektor3Count + clsDat.Mess_Sektor4Count
        ' The check avoids dividing by zero when nothing has been counted. Results are rounded
        ' into a Short, so counts 1, 1, 1, 0 give 33, 33, 33, 0, and the slices need not add up to
        ' 100.
        If SumSektor > 0 Then
            Sector1Perc = clsDat.Mess_Sektor1Count * 100 / SumSektor
            Sector2Perc = clsDat.Mess_Sektor2Count * 100 / SumSektor
            Sector3Perc = clsDat.Mess_Sektor3Count * 100 / SumSektor
            Sector4Perc = clsDat.Mess_Sektor4Count * 100 / SumSektor
        Else
            Sector1Perc = 0 : Sector2Perc = 0 : Sector3Perc = 0 : Sector4Perc = 0
        End If

        ' Sector 1 runs down to the pack cutoff, and sector 4 runs from full charge voltage.
        Dim strLegS1 As String = Sector1Perc & "% (" & FormatNumber(clsDat.Mess_Sektor1U, 1) & "V -> " & FormatNumber(clsDat.Cell_CutOfU * clsDat.Cell_Seriell, 1) & "V)"
        ' Adding eps_volt to the next sector's bound keeps adjacent ranges from showing the same
        ' edge voltage: a Sektor1U of 24.0 makes this range end at 24.1V.
        Dim strLegS2 As String = Sector2Perc & "% (" & FormatNumber(clsDat.Mess_Sektor2U, 1) & "V -> " & FormatNumber(clsDat.Mess_Sektor1U + eps_volt, 1) & "V)"
        Dim strLegS3 As String = Sector3Perc & "% (" & FormatNumber(clsDat.Mess_Sektor3U, 1) & "V -> " & FormatNumber(clsDat.Mess_Sektor2U + eps_volt, 1) & "V)"
        Dim strLegS4 As String = Sector4Perc & "% (" & FormatNumber(clsDat.Cell_ChargeU * clsDat.Cell_Seriell, 1) & "V -> " & FormatNumber(clsDat.Mess_Sektor3U + eps_volt, 1) & "V)"

        Dim Data_x() As Double = {Sector1Perc, Sector2Perc, Sector3Perc, Sector4Perc}
        Dim Data_y() As String = {strLegS1, strLegS2, strLegS3, strLegS4}
        ' The labels become X values and the percentages Y values. This creates four points in
        ' sector order, which the colour lines index as 0 to 3.
        Chart2.Series(0).Points.DataBindXY(Data_y, Data_x)

        Chart2.Series(0).Points(0).Color = Farbschema.sektor1Col
        Chart2.Series(0).Points(1).Color = Farbschema.sektor2Col
        Chart2.Series(0).Points(2).Color = Farbschema.sektor3Col
        Chart2.Series(0).Points(3).Color = Farbschema.sektor4Col

        ' Runs last so the saved style overrides the plain pie set at the start.
        Change_Chart2View()

    End Sub

    Private Sub lblViewStepProgress_Click(sender As Object, e As EventArgs) Handles lblViewStepProgress.Click
        If Not fStepProg.Visible Then fStepProg.Show()
    End Sub

    Private Sub lblSetup_Click(sender As Object, e As EventArgs) Handles lblSetup.Click
        Dim dial As frmSetup = New frmSetup
        dial.f = Me
        dial.Show()
    End Sub
#End Region

    Private Sub frmMain_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        ' The resize work waits for the TimerSizeChange tick instead of running in this handler.
        TimerSizeChange.Enabled = True
    End Sub

#Region "Printing"

    Private Sub PrintDocument1_PrintPage(sender As Object, e As PrintPageEventArgs) Handles PrintDocument1.PrintPage
        ' Each page prints only the caption of lblCapt_Current, in black at 100, 100.
        e.Graphics.DrawString(lblCapt_Current.Text, lblCapt_Current.Font, Brushes.Black, 100, 100)
        e.Graphics.PageUnit = GraphicsUnit.Pixel
    End Sub

    Private Sub lblPrintControl_Click(sender As Object, e As EventArgs) Handles lblPrintControl.Click
        ' Printing is offered only when the integer part of Mess_Time is non-zero.
        If Int(clsDat.Mess_Time) <> 0 Then
            If PrintDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                Me.PrintDocument1.Print()
                ' This call runs after Print returns.
                Setze_ChartColors_vom_Printer_zurueck()
            End If
        End If
    End Sub
#End Region

End Class
