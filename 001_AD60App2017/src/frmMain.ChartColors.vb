' Rebuilds the series of Chart1 and applies the colors of Farbschema to both charts.
' Set_ChartColors removes all series, then adds voltage, current and, when boolRi is set, an Ri
' series, and assigns them to the form fields Series1, Series2 and SeriesRi. It then styles the
' axes, grids and tick marks of the two chart areas of Chart1 and positions those areas one above
' the other. Chart1 needs at least two chart areas, named "Default" and "ChartAreaStrom", and a
' legend named "Legend1"; Chart2 needs one area, or the indexed lookups throw. The minor-grid
' switches are read from the application's stored "SETUP" settings on each call, so calling the
' method again applies a changed setting.
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Private Sub Set_ChartColors()

        ' Clearing first lets the method run repeatedly: Series.Add would otherwise fail on the
        ' already existing names "Voltage" and "Current".
        Chart1.Series.Clear()

        ' The series are not explained by a legend; axis title colors are set to match the series
        ' colors further down instead.
        Chart1.Legends("Legend1").Enabled = False

        ' The returned Series objects are kept in form fields so later code can add points without
        ' looking them up by name.
        Series1 = Chart1.Series.Add("Voltage")
        Series2 = Chart1.Series.Add("Current")
        ' When boolRi is False, no Ri series is created here and SeriesRi is not assigned by this
        ' method.
        If boolRi Then SeriesRi = Chart1.Series.Add("Ri")

        Chart1.ChartAreas(0).CursorX.IsUserEnabled = False
        Chart1.ChartAreas(0).CursorX.IsUserSelectionEnabled = False

        Chart1.ChartAreas(0).AxisX.IsMarginVisible = True

        ' The end result is that the user can place a cursor and drag a selection on the X axis of
        ' the first area only; the second area's cursor is not set here.
        Chart1.ChartAreas(0).CursorX.IsUserEnabled = True
        Chart1.ChartAreas(0).CursorX.IsUserSelectionEnabled = True

        ' Chart2 only receives background colors; all series and axis styling below applies to
        ' Chart1.
        Chart1.BackColor = Farbschema.chartBG
        Chart2.BackColor = Farbschema.chartBG
        Chart1.ChartAreas(0).BackColor = Farbschema.chartAreaBG
        Chart1.ChartAreas(1).BackColor = Farbschema.chartAreaBG
        Chart2.ChartAreas(0).BackColor = Farbschema.chartAreaBG

        ' Index 0 and the name "Default" are both used for the voltage area, and index 1 and
        ' "ChartAreaStrom" for the current area, so the area order in Chart1 must match these
        ' names.
        Series1.ChartType = DataVisualization.Charting.SeriesChartType.Line
        Series1.Color = Farbschema.series1Col
        Series1.BorderWidth = 2
        Series1.ChartArea = "Default"

        If boolRi Then
            SeriesRi.ChartType = DataVisualization.Charting.SeriesChartType.FastLine
            ' An alpha of 77 out of 255 draws the Ri line at roughly 30 percent opacity, so the
            ' voltage curve in the same area stays visible through it.
            SeriesRi.Color = Color.FromArgb(77, Farbschema.seriesRiCol)
            SeriesRi.BorderWidth = 2
            SeriesRi.ChartArea = "Default"
            ' Ri shares the voltage area but is scaled on the right-hand Y2 axis, so its values
            ' need not share the voltage range.
            SeriesRi.YAxisType = DataVisualization.Charting.AxisType.Secondary
        End If

        Series2.ChartType = DataVisualization.Charting.SeriesChartType.Line
        Series2.Color = Farbschema.series2Col
        Series2.BorderWidth = 2
        ' Current gets its own area below the voltage area rather than a secondary axis.
        Series2.ChartArea = "ChartAreaStrom"

        ' One width value is shared by all main axis lines (Y, X and Y2 in both areas), so
        ' changing it here changes them together.
        Dim Achsenstärke As Int16 = 1

        Chart1.ChartAreas(0).AxisY.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
        Chart1.ChartAreas(0).AxisY.LineColor = Farbschema.colAxisLine
        Chart1.ChartAreas(0).AxisY.LineWidth = Achsenstärke
        Chart1.ChartAreas(0).AxisY.LabelStyle.ForeColor = Farbschema.colChartValueLabels
        ' Each Y axis title takes the color of the series drawn on it, so voltage and current can
        ' be told apart without a legend.
        Chart1.ChartAreas(0).AxisY.TitleForeColor = Farbschema.series1Col

        Chart1.ChartAreas(1).AxisY.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
        Chart1.ChartAreas(1).AxisY.LineColor = Farbschema.colAxisLine
        Chart1.ChartAreas(1).AxisY.LineWidth = Achsenstärke
        Chart1.ChartAreas(1).AxisY.LabelStyle.ForeColor = Farbschema.colChartValueLabels
        Chart1.ChartAreas(1).AxisY.TitleForeColor = Farbschema.series2Col

        '=== Gitterlinien parallel zur Y-Achse ===
        ' Major
        ' Y-Achse - erster Diagrammbereich - Spannung
        Chart1.ChartAreas(0).AxisY.MajorGrid.Enabled = True
        Chart1.ChartAreas(0).AxisY.MajorGrid.Interval = AutoSize
        Chart1.ChartAreas(0).AxisY.MajorGrid.LineColor = Farbschema.colMajorGridY
        Chart1.ChartAreas(0).AxisY.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Chart1.ChartAreas(0).AxisY.MajorGrid.LineWidth = 1

        ' Y-Achse - zweiter Diagrammbereich - Strom
        Chart1.ChartAreas(1).AxisY.MajorGrid.Enabled = True
        Chart1.ChartAreas(1).AxisY.MajorGrid.Interval = AutoSize
        Chart1.ChartAreas(1).AxisY.MajorGrid.LineColor = Farbschema.colMajorGridY
        Chart1.ChartAreas(1).AxisY.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Chart1.ChartAreas(1).AxisY.MajorGrid.LineWidth = 1

        ' Tick
        ' Y-Achse - erster Diagrammbereich - Spannung
        Chart1.ChartAreas(0).AxisY.MajorTickMark.Enabled = True
        Chart1.ChartAreas(0).AxisY.MajorTickMark.LineColor = Farbschema.colMajorGridY
        Chart1.ChartAreas(0).AxisY.MajorTickMark.Interval = AutoSize
        Chart1.ChartAreas(0).AxisY.MajorTickMark.LineWidth = 1
        Chart1.ChartAreas(0).AxisY.MajorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot

        ' Y-Achse - zweiter Diagrammbereich - Strom
        Chart1.ChartAreas(1).AxisY.MajorTickMark.Enabled = True
        Chart1.ChartAreas(1).AxisY.MajorTickMark.LineColor = Farbschema.colMajorGridY
        Chart1.ChartAreas(1).AxisY.MajorTickMark.Interval = AutoSize
        Chart1.ChartAreas(1).AxisY.MajorTickMark.LineWidth = 1
        Chart1.ChartAreas(1).AxisY.MajorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot

        ' minor
        ' Y-Achse - erster Diagrammbereich - Spannung
        Chart1.ChartAreas(0).AxisY.MinorGrid.Enabled = GetSetting(Application.ProductName, "SETUP", "MinorGrid", 0)
        Chart1.ChartAreas(0).AxisY.MinorGrid.Interval = AutoSize
        Chart1.ChartAreas(0).AxisY.MinorGrid.LineColor = Farbschema.colMajorGridY
        Chart1.ChartAreas(0).AxisY.MinorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Chart1.ChartAreas(0).AxisY.MinorGrid.LineWidth = 1

        ' Y-Achse - zweiter Diagrammbereich - Strom
        Chart1.ChartAreas(1).AxisY.MinorGrid.Enabled = GetSetting(Application.ProductName, "SETUP", "MinorGrid", 0)
        Chart1.ChartAreas(1).AxisY.MinorGrid.Interval = AutoSize
        Chart1.ChartAreas(1).AxisY.MinorGrid.LineColor = Farbschema.colMajorGridY
        Chart1.ChartAreas(1).AxisY.MinorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Chart1.ChartAreas(1).AxisY.MinorGrid.LineWidth = 1

        ' Y-Achse - erster Diagrammbereich - Spannung
        Chart1.ChartAreas(0).AxisY.MinorTickMark.Enabled = False
        Chart1.ChartAreas(0).AxisY.MinorTickMark.LineColor = Farbschema.colMajorGridY
        Chart1.ChartAreas(0).AxisY.MinorTickMark.Interval = AutoSize
        Chart1.ChartAreas(0).AxisY.MinorTickMark.LineWidth = 1
        Chart1.ChartAreas(0).AxisY.MinorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot

        ' Y-Achse - zweiter Diagrammbereich - Strom
        Chart1.ChartAreas(1).AxisY.MinorTickMark.Enabled = False
        Chart1.ChartAreas(1).AxisY.MinorTickMark.LineColor = Farbschema.colMajorGridY
        Chart1.ChartAreas(1).AxisY.MinorTickMark.Interval = AutoSize
        Chart1.ChartAreas(1).AxisY.MinorTickMark.LineWidth = 1
        Chart1.ChartAreas(1).AxisY.MinorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot

        '=== Gitterlinien parallel zur X-Achse ===
        ' Major
        ' X-Achse - erster Diagrammbereich
        Chart1.ChartAreas(0).AxisX.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
        Chart1.ChartAreas(0).AxisX.LineColor = Farbschema.colAxisLine
        Chart1.ChartAreas(0).AxisX.LineWidth = Achsenstärke
        Chart1.ChartAreas(0).AxisX.LabelStyle.ForeColor = Farbschema.colChartValueLabels
        Chart1.ChartAreas(0).AxisX.TitleForeColor = Farbschema.colChartTitelCaptions
        ' An interval of 0 lets the chart choose the X label spacing automatically.
        Chart1.ChartAreas(0).AxisX.Interval = 0

        ' X-Achse - zweiter Diagrammbereich
        Chart1.ChartAreas(1).AxisX.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
        Chart1.ChartAreas(1).AxisX.LineColor = Farbschema.colAxisLine
        Chart1.ChartAreas(1).AxisX.LineWidth = Achsenstärke
        Chart1.ChartAreas(1).AxisX.LabelStyle.ForeColor = Farbschema.colChartValueLabels
        Chart1.ChartAreas(1).AxisX.TitleForeColor = Farbschema.colChartTitelCaptions
        Chart1.ChartAreas(1).AxisX.Interval = 0

        ' Major
        ' X-Achse - erster Diagrammbereich
        Chart1.ChartAreas(0).AxisX.MajorGrid.Enabled = True
        Chart1.ChartAreas(0).AxisX.MajorGrid.LineColor = Farbschema.colMajorGridX
        Chart1.ChartAreas(0).AxisX.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Chart1.ChartAreas(0).AxisX.MajorGrid.Interval = AutoSize
        Chart1.ChartAreas(0).AxisX.MajorGrid.LineWidth = 1

        ' X-Achse - zweiter Diagrammbereich
        Chart1.ChartAreas(1).AxisX.MajorGrid.Enabled = True
        Chart1.ChartAreas(1).AxisX.MajorGrid.LineColor = Farbschema.colMajorGridX
        Chart1.ChartAreas(1).AxisX.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Chart1.ChartAreas(1).AxisX.MajorGrid.Interval = AutoSize
        Chart1.ChartAreas(1).AxisX.MajorGrid.LineWidth = 1

        ' Minor
        ' X-Achse - erster Diagrammbereich
        Chart1.ChartAreas(0).AxisX.MinorGrid.Enabled = GetSetting(Application.ProductName, "SETUP", "MinorGrid", 0)
        Chart1.ChartAreas(0).AxisX.MinorGrid.LineColor = Farbschema.colMajorGridX
        Chart1.ChartAreas(0).AxisX.MinorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Chart1.ChartAreas(0).AxisX.MinorGrid.Interval = AutoSize
        Chart1.ChartAreas(0).AxisX.MinorGrid.LineWidth = 1

        ' X-Achse - zweiter Diagrammbereich
        Chart1.ChartAreas(1).AxisX.MinorGrid.Enabled = GetSetting(Application.ProductName, "SETUP", "MinorGrid", 0)
        Chart1.ChartAreas(1).AxisX.MinorGrid.LineColor = Farbschema.colMajorGridX
        Chart1.ChartAreas(1).AxisX.MinorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Chart1.ChartAreas(1).AxisX.MinorGrid.Interval = AutoSize
        Chart1.ChartAreas(1).AxisX.MinorGrid.LineWidth = 1

        ' Tick
        ' X-Achse - erster Diagrammbereich
        Chart1.ChartAreas(0).AxisX.MajorTickMark.Enabled = False
        Chart1.ChartAreas(0).AxisX.MajorTickMark.LineColor = Farbschema.colMajorGridX
        Chart1.ChartAreas(0).AxisX.MajorTickMark.Interval = AutoSize
        Chart1.ChartAreas(0).AxisX.MajorTickMark.LineWidth = 1
        Chart1.ChartAreas(0).AxisX.MajorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot

        ' X-Achse - zweiter Diagrammbereich
        Chart1.ChartAreas(1).AxisX.MajorTickMark.Enabled = True
        Chart1.ChartAreas(1).AxisX.MajorTickMark.LineColor = Farbschema.colMajorGridX
        Chart1.ChartAreas(1).AxisX.MajorTickMark.Interval = AutoSize
        Chart1.ChartAreas(1).AxisX.MajorTickMark.LineWidth = 1
        Chart1.ChartAreas(1).AxisX.MajorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot

        ' X-Achse - erster Diagrammbereich
        Chart1.ChartAreas(0).AxisX.MinorTickMark.Enabled = True
        Chart1.ChartAreas(0).AxisX.MinorTickMark.LineColor = Farbschema.colMajorGridX
        Chart1.ChartAreas(0).AxisX.MinorTickMark.Interval = AutoSize
        Chart1.ChartAreas(0).AxisX.MinorTickMark.LineWidth = 1
        Chart1.ChartAreas(0).AxisX.MinorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot

        ' X-Achse - zweiter Diagrammbereich
        Chart1.ChartAreas(1).AxisX.MinorTickMark.Enabled = False
        Chart1.ChartAreas(1).AxisX.MinorTickMark.LineColor = Farbschema.colMajorGridX
        Chart1.ChartAreas(1).AxisX.MinorTickMark.Interval = AutoSize
        Chart1.ChartAreas(1).AxisX.MinorTickMark.LineWidth = 1
        Chart1.ChartAreas(1).AxisX.MinorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot

        ' linke und rechte Achse
        ' Marjor
        ' Y2
        ' Y2-Achse - erster Diagrammbereich
        Chart1.ChartAreas(0).AxisY2.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
        Chart1.ChartAreas(0).AxisY2.LineColor = Farbschema.colAxisLine
        Chart1.ChartAreas(0).AxisY2.LineWidth = Achsenstärke
        Chart1.ChartAreas(0).AxisY2.LabelStyle.ForeColor = Farbschema.colChartValueLabels
        ' The right-hand axis of the voltage area takes the Ri color because SeriesRi is plotted
        ' on it; the Y2 title of the current area uses seriesMahCol instead.
        Chart1.ChartAreas(0).AxisY2.TitleForeColor = Farbschema.seriesRiCol

        ' Y2-Achse - zweiter Diagrammbereich
        Chart1.ChartAreas(1).AxisY2.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
        Chart1.ChartAreas(1).AxisY2.LineColor = Farbschema.colAxisLine
        Chart1.ChartAreas(1).AxisY2.LineWidth = Achsenstärke
        Chart1.ChartAreas(1).AxisY2.LabelStyle.ForeColor = Farbschema.colChartValueLabels
        Chart1.ChartAreas(1).AxisY2.TitleForeColor = Farbschema.seriesMahCol

        ' Major
        ' Y2-Achse - erster Diagrammbereich
        Chart1.ChartAreas(0).AxisY2.MajorGrid.Enabled = False
        Chart1.ChartAreas(0).AxisY2.MajorGrid.Interval = AutoSize
        Chart1.ChartAreas(0).AxisY2.MajorGrid.LineColor = Farbschema.colMajorGridY2
        Chart1.ChartAreas(0).AxisY2.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Chart1.ChartAreas(0).AxisY2.MajorGrid.LineWidth = 1

        ' Y2-Achse - zweiter Diagrammbereich
        Chart1.ChartAreas(1).AxisY2.MajorGrid.Enabled = False
        Chart1.ChartAreas(1).AxisY2.MajorGrid.Interval = AutoSize
        Chart1.ChartAreas(1).AxisY2.MajorGrid.LineColor = Farbschema.colMajorGridY2
        Chart1.ChartAreas(1).AxisY2.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Chart1.ChartAreas(1).AxisY2.MajorGrid.LineWidth = 1

        ' Tick
        ' Y2-Achse - erster Diagrammbereich
        Chart1.ChartAreas(0).AxisY2.MajorTickMark.Enabled = True
        ' This tick color is a fixed Silver, not a Farbschema value, so it does not follow a
        ' changed color scheme, unlike the matching line of the second area.
        Chart1.ChartAreas(0).AxisY2.MajorTickMark.LineColor = Color.Silver
        Chart1.ChartAreas(0).AxisY2.MajorTickMark.Interval = AutoSize
        Chart1.ChartAreas(0).AxisY2.MajorTickMark.LineWidth = 1
        Chart1.ChartAreas(0).AxisY2.MajorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot

        ' Y2-Achse - zweiter Diagrammbereich
        Chart1.ChartAreas(1).AxisY2.MajorTickMark.Enabled = True
        Chart1.ChartAreas(1).AxisY2.MajorTickMark.LineColor = Farbschema.colMajorGridY2
        Chart1.ChartAreas(1).AxisY2.MajorTickMark.Interval = AutoSize
        Chart1.ChartAreas(1).AxisY2.MajorTickMark.LineWidth = 1
        Chart1.ChartAreas(1).AxisY2.MajorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot

        ' Minor
        ' Y2-Achse - erster Diagrammbereich
        Chart1.ChartAreas(0).AxisY2.MinorTickMark.Enabled = False
        Chart1.ChartAreas(0).AxisY2.MinorTickMark.LineColor = Farbschema.colMajorGridY2
        Chart1.ChartAreas(0).AxisY2.MinorTickMark.Interval = AutoSize
        Chart1.ChartAreas(0).AxisY2.MinorTickMark.LineWidth = 1
        Chart1.ChartAreas(0).AxisY2.MinorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot

        ' Y2-Achse - zweiter Diagrammbereich
        Chart1.ChartAreas(1).AxisY2.MinorTickMark.Enabled = False
        Chart1.ChartAreas(1).AxisY2.MinorTickMark.LineColor = Farbschema.colMajorGridY2
        Chart1.ChartAreas(1).AxisY2.MinorTickMark.Interval = AutoSize
        Chart1.ChartAreas(1).AxisY2.MinorTickMark.LineWidth = 1
        Chart1.ChartAreas(1).AxisY2.MinorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot

        ' End-Label der Y-Achsen soll nicht angezeigt werden
        Chart1.ChartAreas("Default").AxisY.LabelStyle.IsEndLabelVisible = False
        Chart1.ChartAreas("ChartAreaStrom").AxisY.LabelStyle.IsEndLabelVisible = False

        ' Positionen und Größen des Chart1-Bereichen anpassen, Y-Labels sollen nicht abgeschnitten werden
        Chart1.ChartAreas("Default").Position.X = 5
        Chart1.ChartAreas("Default").Position.Y = 2
        Chart1.ChartAreas("Default").Position.Width = 90
        Chart1.ChartAreas("Default").Position.Height = 60

        Chart1.ChartAreas("ChartAreaStrom").Position.X = 5
        Chart1.ChartAreas("ChartAreaStrom").Position.Y = 60
        Chart1.ChartAreas("ChartAreaStrom").Position.Width = 90
        Chart1.ChartAreas("ChartAreaStrom").Position.Height = 40
        ' Aligning the plot position with "Default" keeps the inner plot rectangles of both areas
        ' at the same horizontal position, so the X axes of voltage and current line up even when
        ' their Y labels differ in width.
        Chart1.ChartAreas("ChartAreaStrom").AlignWithChartArea = "Default"
        Chart1.ChartAreas("ChartAreaStrom").AlignmentStyle = DataVisualization.Charting.AreaAlignmentStyles.PlotPosition

    End Sub

End Class
