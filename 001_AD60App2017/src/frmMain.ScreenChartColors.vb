' Restores the on-screen look of the form's two charts from the colours held in Farbschema. It
' sets the chart and area backgrounds and the type, colour, width and target area of Series1 and
' Series2. For areas 0 and 1 of Chart1 it also sets the lines, labels, titles, grids and tick
' marks of the X, Y and Y2 axes. Each property it touches gets a fixed value, a Farbschema colour
' or a stored user setting, so calling it again gives the same result while those sources are
' unchanged. Only the minor-grid visibility comes from the stored settings.
Imports System.IO.Ports
Imports System.Data.SqlClient
Imports System.Windows.Forms.DataVisualization.Charting

''' <summary>
''' Hauptfenster
''' </summary>
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Maus Koordinaten und Zoomen Funktionen"

    ''' <summary>
    ''' Chart1 needs at least two chart areas and Chart2 at least one, because areas are addressed
    ''' by index 0 and 1. A missing area makes the indexer throw partway through, which leaves the
    ''' charts only partly restyled. Properties not assigned here, such as the Y2 minor grid, keep
    ''' whatever value they had before the call.
    ''' </summary>
    Private Sub Setze_ChartColors_vom_Printer_zurueck()


        ' Chart2 only gets its background colours here; its axes and series are not restyled by
        ' this method.
        Chart1.BackColor = Farbschema.chartBG
        Chart2.BackColor = Farbschema.chartBG
        ' Every area in both charts gets the same chartAreaBG, which can differ from the chartBG
        ' drawn around the areas.
        Chart1.ChartAreas(0).BackColor = Farbschema.chartAreaBG
        Chart1.ChartAreas(1).BackColor = Farbschema.chartAreaBG
        Chart2.ChartAreas(0).BackColor = Farbschema.chartAreaBG
        ' Series1 is drawn as a 2-pixel line in area "Default" and Series2 in "ChartAreaStrom".
        ' Each name must match an existing area of the chart that holds the series, otherwise the
        ' chart cannot place that series when it renders.
        Series1.ChartType = DataVisualization.Charting.SeriesChartType.Line
        Series1.Color = Farbschema.series1Col
        Series1.BorderWidth = 2
        Series1.ChartArea = "Default"
        '------------------------------------------------------------------------------
        Series2.ChartType = DataVisualization.Charting.SeriesChartType.Line
        Series2.Color = Farbschema.series2Col
        Series2.BorderWidth = 2
        Series2.ChartArea = "ChartAreaStrom"
        '------------------------------------------------------------------------------
        'Einstellungen auf Wertfarben aendern
        Dim LW As Short = 1  'Achsenstriche
        ' LW is the shared width for the axis lines of the X, Y and Y2 axes in both areas, so
        ' changing it changes every axis line at once; grid and tick lines keep their own fixed
        ' width of 1.
        With Chart1.ChartAreas(0)
            ' Linien für 1. ChartArea:
            .AxisY.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
            .AxisY.LineColor = Farbschema.colAxisLine
            .AxisY.LineWidth = LW
            .AxisY.LabelStyle.ForeColor = Farbschema.colChartValueLabels
            ' The Y title takes the colour of the series drawn in that area, so the title of area
            ' 0 matches Series1 and the title of area 1 matches Series2.
            .AxisY.TitleForeColor = Farbschema.series1Col
        End With

        With Chart1.ChartAreas(1)
            ' Linien für 2.ChartArea:
            .AxisY.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
            .AxisY.LineColor = Farbschema.colAxisLine
            .AxisY.LineWidth = LW
            .AxisY.LabelStyle.ForeColor = Farbschema.colChartValueLabels
            .AxisY.TitleForeColor = Farbschema.series2Col
        End With


        Chart1.ChartAreas(0).AxisY.MajorGrid.Enabled = True
        ' AutoSize is the form's Boolean property, and VB converts it to a number for the
        ' interval. While it is False it becomes 0, which the chart treats as an automatically
        ' chosen interval. The same conversion applies to every Interval assignment in this
        ' method.
        Chart1.ChartAreas(0).AxisY.MajorGrid.Interval = AutoSize
        Chart1.ChartAreas(0).AxisY.MajorGrid.LineColor = Farbschema.colMajorGridY
        Chart1.ChartAreas(0).AxisY.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Chart1.ChartAreas(0).AxisY.MajorGrid.LineWidth = 1
        '2.Grid:
        Chart1.ChartAreas(1).AxisY.MajorGrid.Enabled = True
        Chart1.ChartAreas(1).AxisY.MajorGrid.Interval = AutoSize
        Chart1.ChartAreas(1).AxisY.MajorGrid.LineColor = Farbschema.colMajorGridY
        Chart1.ChartAreas(1).AxisY.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Chart1.ChartAreas(1).AxisY.MajorGrid.LineWidth = 1

        ' Tick marks reuse the grid colour of their axis, so ticks and grid lines on the Y axes
        ' always share colMajorGridY.
        Chart1.ChartAreas(0).AxisY.MajorTickMark.Enabled = True
        Chart1.ChartAreas(0).AxisY.MajorTickMark.LineColor = Farbschema.colMajorGridY
        Chart1.ChartAreas(0).AxisY.MajorTickMark.Interval = AutoSize
        Chart1.ChartAreas(0).AxisY.MajorTickMark.LineWidth = 1
        Chart1.ChartAreas(0).AxisY.MajorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        '2.Unterteilung:
        Chart1.ChartAreas(1).AxisY.MajorTickMark.Enabled = True
        Chart1.ChartAreas(1).AxisY.MajorTickMark.LineColor = Farbschema.colMajorGridY
        Chart1.ChartAreas(1).AxisY.MajorTickMark.Interval = AutoSize
        Chart1.ChartAreas(1).AxisY.MajorTickMark.LineWidth = 1
        Chart1.ChartAreas(1).AxisY.MajorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        'Minor-grid:
        Chart1.ChartAreas(0).AxisY.MinorGrid.Enabled = GetSetting(Application.ProductName, "SETUP", "MinorGrid", 0)
        Chart1.ChartAreas(0).AxisY.MinorGrid.Interval = AutoSize
        Chart1.ChartAreas(0).AxisY.MinorGrid.LineColor = Farbschema.colMajorGridY
        Chart1.ChartAreas(0).AxisY.MinorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Chart1.ChartAreas(0).AxisY.MinorGrid.LineWidth = 1
        '2.Grid:
        Chart1.ChartAreas(1).AxisY.MinorGrid.Enabled = GetSetting(Application.ProductName, "SETUP", "MinorGrid", 0)
        Chart1.ChartAreas(1).AxisY.MinorGrid.Interval = AutoSize
        Chart1.ChartAreas(1).AxisY.MinorGrid.LineColor = Farbschema.colMajorGridY
        Chart1.ChartAreas(1).AxisY.MinorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Chart1.ChartAreas(1).AxisY.MinorGrid.LineWidth = 1

        ' Y minor tick marks stay off in both areas even when the minor grid is shown. Their
        ' colour and style are still set so they take effect if Enabled is switched on later.
        Chart1.ChartAreas(0).AxisY.MinorTickMark.Enabled = False
        Chart1.ChartAreas(0).AxisY.MinorTickMark.LineColor = Farbschema.colMajorGridY
        Chart1.ChartAreas(0).AxisY.MinorTickMark.Interval = AutoSize
        Chart1.ChartAreas(0).AxisY.MinorTickMark.LineWidth = 1
        Chart1.ChartAreas(0).AxisY.MinorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        '2.Unterteilung:
        Chart1.ChartAreas(1).AxisY.MinorTickMark.Enabled = False
        Chart1.ChartAreas(1).AxisY.MinorTickMark.LineColor = Farbschema.colMajorGridY
        Chart1.ChartAreas(1).AxisY.MinorTickMark.Interval = AutoSize
        Chart1.ChartAreas(1).AxisY.MinorTickMark.LineWidth = 1
        Chart1.ChartAreas(1).AxisY.MinorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot



        With Chart1.ChartAreas(0)
            ' Linien für 1. ChartArea:
            .AxisX.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
            .AxisX.LineColor = Farbschema.colAxisLine
            .AxisX.LineWidth = LW
            .AxisX.LabelStyle.ForeColor = Farbschema.colChartValueLabels
            ' X titles use colChartTitelCaptions in both areas instead of a series colour.
            .AxisX.TitleForeColor = Farbschema.colChartTitelCaptions
        End With
        Chart1.ChartAreas(0).AxisX.Interval = AutoSize 'Darstellung 1.Grid
        With Chart1.ChartAreas(1)
            ' Linien für 2.ChartArea:
            .AxisX.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
            .AxisX.LineColor = Farbschema.colAxisLine
            .AxisX.LineWidth = LW
            .AxisX.LabelStyle.ForeColor = Farbschema.colChartValueLabels
            .AxisX.TitleForeColor = Farbschema.colChartTitelCaptions
        End With
        Chart1.ChartAreas(1).AxisX.Interval = AutoSize

        ' The X axes use colMajorGridX for grid and ticks, separate from the Y colour, so vertical
        ' and horizontal grid lines can be coloured differently.
        Chart1.ChartAreas(0).AxisX.MajorGrid.Enabled = True
        Chart1.ChartAreas(0).AxisX.MajorGrid.LineColor = Farbschema.colMajorGridX
        Chart1.ChartAreas(0).AxisX.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Chart1.ChartAreas(0).AxisX.MajorGrid.Interval = AutoSize
        Chart1.ChartAreas(0).AxisX.MajorGrid.LineWidth = 1
        '2.Grid:
        Chart1.ChartAreas(1).AxisX.MajorGrid.Enabled = True
        Chart1.ChartAreas(1).AxisX.MajorGrid.LineColor = Farbschema.colMajorGridX
        Chart1.ChartAreas(1).AxisX.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Chart1.ChartAreas(1).AxisX.MajorGrid.Interval = AutoSize
        Chart1.ChartAreas(1).AxisX.MajorGrid.LineWidth = 1

        ' GetSetting reads "MinorGrid" from the "SETUP" section stored under the application's
        ' product name and returns "0" when the value is missing. Assigning that string to Enabled
        ' converts it to Boolean: "0" or "False" hides the grid, any other number or "True" shows
        ' it, and other text throws InvalidCastException. The same stored value drives the X and Y
        ' minor grids of both areas.
        Chart1.ChartAreas(0).AxisX.MinorGrid.Enabled = GetSetting(Application.ProductName, "SETUP", "MinorGrid", 0)
        Chart1.ChartAreas(0).AxisX.MinorGrid.LineColor = Farbschema.colMajorGridX
        Chart1.ChartAreas(0).AxisX.MinorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Chart1.ChartAreas(0).AxisX.MinorGrid.Interval = AutoSize
        Chart1.ChartAreas(0).AxisX.MinorGrid.LineWidth = 1
        '2.Grid:
        Chart1.ChartAreas(1).AxisX.MinorGrid.Enabled = GetSetting(Application.ProductName, "SETUP", "MinorGrid", 0)
        Chart1.ChartAreas(1).AxisX.MinorGrid.LineColor = Farbschema.colMajorGridX
        Chart1.ChartAreas(1).AxisX.MinorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Chart1.ChartAreas(1).AxisX.MinorGrid.Interval = AutoSize
        Chart1.ChartAreas(1).AxisX.MinorGrid.LineWidth = 1

        ' X major tick marks share the dotted style and colMajorGridX of the X grid, each at width
        ' 1.
        Chart1.ChartAreas(0).AxisX.MajorTickMark.Enabled = True
        Chart1.ChartAreas(0).AxisX.MajorTickMark.LineColor = Farbschema.colMajorGridX
        Chart1.ChartAreas(0).AxisX.MajorTickMark.Interval = AutoSize
        Chart1.ChartAreas(0).AxisX.MajorTickMark.LineWidth = 1
        Chart1.ChartAreas(0).AxisX.MajorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        '2.Axensegment:
        Chart1.ChartAreas(1).AxisX.MajorTickMark.Enabled = True
        Chart1.ChartAreas(1).AxisX.MajorTickMark.LineColor = Farbschema.colMajorGridX
        Chart1.ChartAreas(1).AxisX.MajorTickMark.Interval = AutoSize
        Chart1.ChartAreas(1).AxisX.MajorTickMark.LineWidth = 1
        Chart1.ChartAreas(1).AxisX.MajorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot

        ' Unlike the Y axes, the X axes show minor tick marks in both areas regardless of the
        ' minor-grid setting.
        Chart1.ChartAreas(0).AxisX.MinorTickMark.Enabled = True
        Chart1.ChartAreas(0).AxisX.MinorTickMark.LineColor = Farbschema.colMajorGridX
        Chart1.ChartAreas(0).AxisX.MinorTickMark.Interval = AutoSize
        Chart1.ChartAreas(0).AxisX.MinorTickMark.LineWidth = 1
        Chart1.ChartAreas(0).AxisX.MinorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        '2.Axensegment:
        Chart1.ChartAreas(1).AxisX.MinorTickMark.Enabled = True
        Chart1.ChartAreas(1).AxisX.MinorTickMark.LineColor = Farbschema.colMajorGridX
        Chart1.ChartAreas(1).AxisX.MinorTickMark.Interval = AutoSize
        Chart1.ChartAreas(1).AxisX.MinorTickMark.LineWidth = 1
        Chart1.ChartAreas(1).AxisX.MinorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        'Y2-Achse:
        With Chart1.ChartAreas(0)
            ' Linien für 1. ChartArea:
            .AxisY2.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
            .AxisY2.LineColor = Farbschema.colAxisLine
            .AxisY2.LineWidth = LW
            .AxisY2.LabelStyle.ForeColor = Farbschema.colChartValueLabels
            ' The Y2 titles take seriesWhCol in area 0 and seriesMahCol in area 1, not the colours
            ' of Series1 and Series2.
            .AxisY2.TitleForeColor = Farbschema.seriesWhCol
        End With
        With Chart1.ChartAreas(1)
            ' Linien für 2.ChartArea:
            .AxisY2.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
            .AxisY2.LineColor = Farbschema.colAxisLine
            .AxisY2.LineWidth = LW
            .AxisY2.LabelStyle.ForeColor = Farbschema.colChartValueLabels
            .AxisY2.TitleForeColor = Farbschema.seriesMahCol
        End With

        ' The Y2 major grid is always on and coloured colMajorGridY2. Because the Y major grid is
        ' also on, each area can show two sets of horizontal grid lines, one per vertical axis.
        Chart1.ChartAreas(0).AxisY2.MajorGrid.Enabled = True
        Chart1.ChartAreas(0).AxisY2.MajorGrid.Interval = AutoSize
        Chart1.ChartAreas(0).AxisY2.MajorGrid.LineColor = Farbschema.colMajorGridY2
        Chart1.ChartAreas(0).AxisY2.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Chart1.ChartAreas(0).AxisY2.MajorGrid.LineWidth = 1
        '2. Achse:
        Chart1.ChartAreas(1).AxisY2.MajorGrid.Enabled = True
        Chart1.ChartAreas(1).AxisY2.MajorGrid.Interval = AutoSize
        Chart1.ChartAreas(1).AxisY2.MajorGrid.LineColor = Farbschema.colMajorGridY2
        Chart1.ChartAreas(1).AxisY2.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Chart1.ChartAreas(1).AxisY2.MajorGrid.LineWidth = 1

        Chart1.ChartAreas(0).AxisY2.MajorTickMark.Enabled = True
        Chart1.ChartAreas(0).AxisY2.MajorTickMark.LineColor = Farbschema.colMajorGridY2
        Chart1.ChartAreas(0).AxisY2.MajorTickMark.Interval = AutoSize
        Chart1.ChartAreas(0).AxisY2.MajorTickMark.LineWidth = 1
        Chart1.ChartAreas(0).AxisY2.MajorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        '2.Achse:
        Chart1.ChartAreas(1).AxisY2.MajorTickMark.Enabled = True
        Chart1.ChartAreas(1).AxisY2.MajorTickMark.LineColor = Farbschema.colMajorGridY2
        Chart1.ChartAreas(1).AxisY2.MajorTickMark.Interval = AutoSize
        Chart1.ChartAreas(1).AxisY2.MajorTickMark.LineWidth = 1
        Chart1.ChartAreas(1).AxisY2.MajorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot

        ' Y2 minor ticks are switched on in both areas, while the Y2 minor grid is not assigned by
        ' this method at all.
        Chart1.ChartAreas(0).AxisY2.MinorTickMark.Enabled = True
        Chart1.ChartAreas(0).AxisY2.MinorTickMark.LineColor = Farbschema.colMajorGridY2
        Chart1.ChartAreas(0).AxisY2.MinorTickMark.Interval = AutoSize
        Chart1.ChartAreas(0).AxisY2.MinorTickMark.LineWidth = 1
        Chart1.ChartAreas(0).AxisY2.MinorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        '2.Untereinteilung:
        Chart1.ChartAreas(1).AxisY2.MinorTickMark.Enabled = True
        Chart1.ChartAreas(1).AxisY2.MinorTickMark.LineColor = Farbschema.colMajorGridY2
        Chart1.ChartAreas(1).AxisY2.MinorTickMark.Interval = AutoSize
        Chart1.ChartAreas(1).AxisY2.MinorTickMark.LineWidth = 1
        Chart1.ChartAreas(1).AxisY2.MinorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot

    End Sub


#End Region

End Class
