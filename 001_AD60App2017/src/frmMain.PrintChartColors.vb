' Styles the two-area chart on the main form. It first assigns colors, line widths and chart areas
' to three series. It then gives every axis of the upper and lower area its line, label, title,
' grid and tick-mark look, and finally fixes the size and place of both areas. Colors are kept as
' HTML hex strings in locals and turned into Color values with ColorTranslator.FromHtml at each
' use, so changing one local reaches every axis that reads it. Series are tied to areas by name,
' but axes are styled by area index, so ChartAreas(0) and ChartAreas(1) must be the areas named
' "Default" and "ChartAreaStrom" for the styling to match the curves. Some axis titles copy series
' colors, so the series block must run before the axis blocks.
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes no input and returns nothing; it only writes properties on Series1, SeriesRi, Series2
    ''' and Chart1, so calling it again reapplies the same look and overwrites any later change to
    ''' those properties.
    ''' </summary>
    Private Sub Load_ChartColorPrinter()

        ' Every color below is a "#rrggbb" string that ColorTranslator.FromHtml parses when it is
        ' used, so a malformed value shows up only as an exception when this method runs, not when
        ' the code is compiled.
        Dim colBackground As String = "#ffffff"             'weiss
        Dim colGrid As String = "#f5f5f5"
        Dim colBorderAxis As String = "#3c4649"
        Dim colTextAxisY1 As String = "#0066cc"
        Dim colTextAxisY2 As String = "#ffcc00"
        Dim colTextAxisY2Strom As String = "#cc3300"
        ' colTextAxisX is what the Y axis titles of both areas read, so through this alias they
        ' share the blue of the Series1 line; changing colTextAxisY1 recolors the curve and those
        ' titles together.
        Dim colTextAxisX As String = colTextAxisY1
        ' Read only by the lower area's Y2 title, which through this alias matches the Series2
        ' curve.
        Dim colTextAxisXStrom As String = colTextAxisY2Strom
        ' Read only by the lower area's X title, giving it the same dark grey as all axis lines.
        Dim colLabel As String = colBorderAxis
        Dim colAxisLabel As String = "#757373"
        ' The separate major/minor X/Y grid locals hold identical values but are read by different
        ' axes: colGridMajorX, for example, feeds the Y2 grid of both areas, while the X grids
        ' read colGridMajor, so changing one leaves the other untouched.
        Dim colGridMajor As String = "#c0c0c0"
        Dim colGridMajorY As String = "#c0c0c0"
        Dim colGridMajorX As String = "#c0c0c0"
        Dim colGridMinor As String = "#cccccc"
        Dim colGridMinorY As String = "#cccccc"
        Dim colGridMinorX As String = "#cccccc"

        ' Series1 is drawn as a straight-segment Line, while SeriesRi and Series2 use Spline,
        ' which smooths between points; all three are 1 pixel wide.
        Series1.Color = ColorTranslator.FromHtml(colTextAxisY1)
        Series1.BorderWidth = 1
        Series1.ChartArea = "Default"              'Spannung über Zeit; im Chart Oberbereich
        Series1.ChartType = DataVisualization.Charting.SeriesChartType.Line
        ' SeriesRi shares the "Default" area with Series1, so the upper area shows two curves; its
        ' yellow is later copied into that area's Y2 title.
        SeriesRi.ChartType = DataVisualization.Charting.SeriesChartType.Spline
        SeriesRi.Color = ColorTranslator.FromHtml(colTextAxisY2)
        SeriesRi.BorderWidth = 1
        SeriesRi.ChartArea = "Default"              'Spannung über Zeit; im Chart Oberbereich
        ' Series2 is the only series placed in the lower area, and its red comes back only as that
        ' area's Y2 title.
        Series2.ChartType = DataVisualization.Charting.SeriesChartType.Spline
        Series2.Color = ColorTranslator.FromHtml(colTextAxisY2Strom)
        Series2.BorderWidth = 1
        Series2.ChartArea = "ChartAreaStrom"           'Strom über Zeit; im Chart Unterbereich


        ' ---- Background ----

        Chart1.ChartAreas(0).BackColor = ColorTranslator.FromHtml(colBackground)            'insgesamt, Übergang
        ' The control background gets the light grey #f5f5f5 while each area's own BackColor is
        ' white, so the margins around and between the two areas look grey and the plotting
        ' regions white.
        Chart1.BackColor = ColorTranslator.FromHtml(colGrid)                                'Hintergrund Grid


        ' ---- Y1 ----

        Chart1.ChartAreas(0).AxisY.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
        Chart1.ChartAreas(0).AxisY.LineColor = ColorTranslator.FromHtml(colBorderAxis)   'Achse
        ' Axis lines are 2 pixels wide in both areas, against 1 for grids and ticks, so the frame
        ' stays visible over the grid lines.
        Chart1.ChartAreas(0).AxisY.LineWidth = 2                                        'Achse
        Chart1.ChartAreas(0).AxisY.LabelStyle.ForeColor = ColorTranslator.FromHtml(colAxisLabel)     'Label Items
        Chart1.ChartAreas(0).AxisY.TitleForeColor = ColorTranslator.FromHtml(colTextAxisX)            'Achsentext ; farbe der einheit, skalierung
        Chart1.ChartAreas(0).AxisY.MajorGrid.Enabled = True
        Chart1.ChartAreas(0).AxisY.MajorGrid.Interval = AutoSize                        'Auto, Grob
        Chart1.ChartAreas(0).AxisY.MajorGrid.LineColor = ColorTranslator.FromHtml(colGridMajorY)
        Chart1.ChartAreas(0).AxisY.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        ' The Y major grid is enabled but drawn at width 0, so only the dotted minor Y grid at
        ' width 1 is visible; the major lines come back only if this width is raised above 0.
        Chart1.ChartAreas(0).AxisY.MajorGrid.LineWidth = 0                                                  'unsichtbar
        Chart1.ChartAreas(0).AxisY.MajorTickMark.LineColor = ColorTranslator.FromHtml(colGridMajorY)
        Chart1.ChartAreas(0).AxisY.MajorTickMark.Interval = AutoSize                                        'auto
        Chart1.ChartAreas(0).AxisY.MajorTickMark.LineWidth = 1
        Chart1.ChartAreas(0).AxisY.MajorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Chart1.ChartAreas(0).AxisY.MinorGrid.Enabled = True
        Chart1.ChartAreas(0).AxisY.MinorGrid.Interval = AutoSize
        Chart1.ChartAreas(0).AxisY.MinorGrid.LineColor = ColorTranslator.FromHtml(colGridMinorY)
        Chart1.ChartAreas(0).AxisY.MinorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Chart1.ChartAreas(0).AxisY.MinorGrid.LineWidth = 1
        Chart1.ChartAreas(0).AxisY.MinorTickMark.LineColor = ColorTranslator.FromHtml(colGridMinorY)
        Chart1.ChartAreas(0).AxisY.MinorTickMark.Interval = AutoSize
        Chart1.ChartAreas(0).AxisY.MinorTickMark.LineWidth = 1
        Chart1.ChartAreas(0).AxisY.MinorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot

        ' ---- X ----

        Chart1.ChartAreas(0).AxisX.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
        Chart1.ChartAreas(0).AxisX.LineColor = ColorTranslator.FromHtml(colBorderAxis)
        Chart1.ChartAreas(0).AxisX.LineWidth = 2                                        'Achse
        Chart1.ChartAreas(0).AxisX.LabelStyle.ForeColor = ColorTranslator.FromHtml(colAxisLabel)     'Skalenwerte
        ' This title reads Series1.Color rather than a local, so it relies on Series1.Color being
        ' set earlier; moved above that assignment, it would take whatever color Series1 had
        ' before.
        Chart1.ChartAreas(0).AxisX.TitleForeColor = Series1.Color                                       'Achsentext ; farbe der einheit, skalierung
        Chart1.ChartAreas(0).AxisX.Interval = 0 'Feinste sinnvolle Einteilung auswählen, statt Auto
        Chart1.ChartAreas(0).AxisX.MajorGrid.Enabled = True
        Chart1.ChartAreas(0).AxisX.MajorGrid.LineColor = ColorTranslator.FromHtml(colGridMajor)
        ' On X the grids and ticks are solid, while on Y they are dotted; only the dash style
        ' differs, since both axes use the same #c0c0c0 and #cccccc values.
        Chart1.ChartAreas(0).AxisX.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
        Chart1.ChartAreas(0).AxisX.MajorGrid.Interval = AutoSize                        'auto
        Chart1.ChartAreas(0).AxisX.MajorGrid.LineWidth = 1
        Chart1.ChartAreas(0).AxisX.MinorGrid.Enabled = True
        Chart1.ChartAreas(0).AxisX.MinorGrid.LineColor = ColorTranslator.FromHtml(colGridMinor)
        Chart1.ChartAreas(0).AxisX.MinorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
        Chart1.ChartAreas(0).AxisX.MinorGrid.Interval = AutoSize
        Chart1.ChartAreas(0).AxisX.MinorGrid.LineWidth = 1
        Chart1.ChartAreas(0).AxisX.MajorTickMark.LineColor = ColorTranslator.FromHtml(colGridMajor)
        Chart1.ChartAreas(0).AxisX.MajorTickMark.Interval = AutoSize
        Chart1.ChartAreas(0).AxisX.MajorTickMark.LineWidth = 1
        Chart1.ChartAreas(0).AxisX.MajorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
        Chart1.ChartAreas(0).AxisX.MinorTickMark.LineColor = ColorTranslator.FromHtml(colGridMinor)
        Chart1.ChartAreas(0).AxisX.MinorTickMark.Interval = AutoSize
        Chart1.ChartAreas(0).AxisX.MinorTickMark.LineWidth = 1
        Chart1.ChartAreas(0).AxisX.MinorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid

        ' ---- Y2 ----

        Chart1.ChartAreas(0).AxisY2.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
        Chart1.ChartAreas(0).AxisY2.LineColor = ColorTranslator.FromHtml(colBorderAxis)
        Chart1.ChartAreas(0).AxisY2.LineWidth = 2                                       'Achse
        Chart1.ChartAreas(0).AxisY2.LabelStyle.ForeColor = ColorTranslator.FromHtml(colAxisLabel)     'Label Items
        ' Same order rule: SeriesRi.Color must already be assigned for this title to turn the
        ' yellow of that curve.
        Chart1.ChartAreas(0).AxisY2.TitleForeColor = SeriesRi.Color     'Achsentext ; farbe der einheit, skalierung
        ' Y2 styles its major grid and both tick marks but sets neither MajorGrid.Enabled nor any
        ' MinorGrid property, so whether those lines show depends on the state the axis already
        ' has; its major grid uses DashDot to set it apart from the Y grid.
        Chart1.ChartAreas(0).AxisY2.MajorGrid.Interval = AutoSize
        Chart1.ChartAreas(0).AxisY2.MajorGrid.LineColor = ColorTranslator.FromHtml(colGridMajorX)
        Chart1.ChartAreas(0).AxisY2.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.DashDot
        Chart1.ChartAreas(0).AxisY2.MajorGrid.LineWidth = 1
        ' Color.Silver has the same RGB value as #c0c0c0, so these ticks match the Y2 major grid,
        ' but they bypass the locals and will not follow a change to colGridMajorX.
        Chart1.ChartAreas(0).AxisY2.MajorTickMark.LineColor = Color.Silver
        Chart1.ChartAreas(0).AxisY2.MajorTickMark.Interval = AutoSize
        Chart1.ChartAreas(0).AxisY2.MajorTickMark.LineWidth = 1
        Chart1.ChartAreas(0).AxisY2.MajorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Chart1.ChartAreas(0).AxisY2.MinorTickMark.LineColor = ColorTranslator.FromHtml(colGridMinorX)
        Chart1.ChartAreas(0).AxisY2.MinorTickMark.Interval = AutoSize
        Chart1.ChartAreas(0).AxisY2.MinorTickMark.LineWidth = 1
        Chart1.ChartAreas(0).AxisY2.MinorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot

        ' ---- Strom ----
        '
        ' Unterer chart: Teilbereich 2
        '

        Chart1.ChartAreas(1).BackColor = ColorTranslator.FromHtml(colBackground)  'insgesamt, Übergang

        ' ---- Y1 ----
        Chart1.ChartAreas(1).AxisY.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
        Chart1.ChartAreas(1).AxisY.LineColor = ColorTranslator.FromHtml(colBorderAxis)
        Chart1.ChartAreas(1).AxisY.LineWidth = 2                       'Achse
        Chart1.ChartAreas(1).AxisY.LabelStyle.ForeColor = ColorTranslator.FromHtml(colAxisLabel)     'Label Items
        ' The lower area repeats the upper one axis by axis; the differences are in the titles: Y
        ' takes the blue, X takes colLabel and Y2 takes the red of the current series.
        Chart1.ChartAreas(1).AxisY.TitleForeColor = ColorTranslator.FromHtml(colTextAxisX)     'Achsentext ; farbe der einheit, skalierung
        Chart1.ChartAreas(1).AxisY.MajorGrid.Enabled = True
        Chart1.ChartAreas(1).AxisY.MajorGrid.Interval = AutoSize                        'Auto, Grob
        Chart1.ChartAreas(1).AxisY.MajorGrid.LineColor = ColorTranslator.FromHtml(colGridMajorY)
        Chart1.ChartAreas(1).AxisY.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        ' As in the upper area, width 0 hides the enabled major Y grid.
        Chart1.ChartAreas(1).AxisY.MajorGrid.LineWidth = 0
        Chart1.ChartAreas(1).AxisY.MajorTickMark.LineColor = ColorTranslator.FromHtml(colGridMajorY)
        Chart1.ChartAreas(1).AxisY.MajorTickMark.Interval = AutoSize                        'auto
        Chart1.ChartAreas(1).AxisY.MajorTickMark.LineWidth = 1
        Chart1.ChartAreas(1).AxisY.MajorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Chart1.ChartAreas(1).AxisY.MinorGrid.Enabled = True
        Chart1.ChartAreas(1).AxisY.MinorGrid.Interval = AutoSize
        Chart1.ChartAreas(1).AxisY.MinorGrid.LineColor = ColorTranslator.FromHtml(colGridMinorY)
        Chart1.ChartAreas(1).AxisY.MinorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Chart1.ChartAreas(1).AxisY.MinorGrid.LineWidth = 1
        Chart1.ChartAreas(1).AxisY.MinorTickMark.LineColor = ColorTranslator.FromHtml(colGridMinorY)
        Chart1.ChartAreas(1).AxisY.MinorTickMark.Interval = AutoSize
        Chart1.ChartAreas(1).AxisY.MinorTickMark.LineWidth = 1
        Chart1.ChartAreas(1).AxisY.MinorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot

        ' ---- X ----

        Chart1.ChartAreas(1).AxisX.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
        Chart1.ChartAreas(1).AxisX.LineColor = ColorTranslator.FromHtml(colBorderAxis)
        Chart1.ChartAreas(1).AxisX.LineWidth = 2                       'Achse
        Chart1.ChartAreas(1).AxisX.LabelStyle.ForeColor = ColorTranslator.FromHtml(colAxisLabel)     'Label Items
        ' Unlike the upper area, whose X title follows Series1, the lower X title is dark grey
        ' from colLabel.
        Chart1.ChartAreas(1).AxisX.TitleForeColor = ColorTranslator.FromHtml(colLabel)     'Achsentext ; farbe der einheit, skalierung
        Chart1.ChartAreas(1).AxisX.Interval = 0 'Feinste sinnvolle Einteilung auswählen, statt Auto
        Chart1.ChartAreas(1).AxisX.MajorGrid.Enabled = True
        Chart1.ChartAreas(1).AxisX.MajorGrid.LineColor = ColorTranslator.FromHtml(colGridMajor)
        Chart1.ChartAreas(1).AxisX.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
        Chart1.ChartAreas(1).AxisX.MajorGrid.Interval = AutoSize                        'Auto, Grob
        Chart1.ChartAreas(1).AxisX.MajorGrid.LineWidth = 1
        Chart1.ChartAreas(1).AxisX.MinorGrid.Enabled = True
        Chart1.ChartAreas(1).AxisX.MinorGrid.LineColor = ColorTranslator.FromHtml(colGridMinor)
        Chart1.ChartAreas(1).AxisX.MinorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
        Chart1.ChartAreas(1).AxisX.MinorGrid.Interval = AutoSize
        Chart1.ChartAreas(1).AxisX.MinorGrid.LineWidth = 1
        Chart1.ChartAreas(1).AxisX.MajorTickMark.LineColor = ColorTranslator.FromHtml(colGridMajor)
        Chart1.ChartAreas(1).AxisX.MajorTickMark.Interval = AutoSize                        'auto
        Chart1.ChartAreas(1).AxisX.MajorTickMark.LineWidth = 1
        Chart1.ChartAreas(1).AxisX.MajorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
        Chart1.ChartAreas(1).AxisX.MinorTickMark.LineColor = ColorTranslator.FromHtml(colGridMinor)
        Chart1.ChartAreas(1).AxisX.MinorTickMark.Interval = AutoSize
        Chart1.ChartAreas(1).AxisX.MinorTickMark.LineWidth = 1
        Chart1.ChartAreas(1).AxisX.MinorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid

        '  ---- Y2 ----
        Chart1.ChartAreas(1).AxisY2.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Solid
        Chart1.ChartAreas(1).AxisY2.LineColor = ColorTranslator.FromHtml(colBorderAxis)
        Chart1.ChartAreas(1).AxisY2.LineWidth = 2                        'Achse
        Chart1.ChartAreas(1).AxisY2.LabelStyle.ForeColor = ColorTranslator.FromHtml(colAxisLabel)     'Label Items
        ' This red equals Series2.Color through colTextAxisXStrom, so the title matches the
        ' current curve, but it is read from the local, so it does not depend on the order of the
        ' series setup.
        Chart1.ChartAreas(1).AxisY2.TitleForeColor = ColorTranslator.FromHtml(colTextAxisXStrom)     'Achsentext ; farbe der einheit, skalierung
        Chart1.ChartAreas(1).AxisY2.MajorGrid.Interval = AutoSize
        Chart1.ChartAreas(1).AxisY2.MajorGrid.LineColor = ColorTranslator.FromHtml(colGridMajorX)
        Chart1.ChartAreas(1).AxisY2.MajorGrid.LineDashStyle = DataVisualization.Charting.ChartDashStyle.DashDot
        Chart1.ChartAreas(1).AxisY2.MajorGrid.LineWidth = 1
        Chart1.ChartAreas(1).AxisY2.MajorTickMark.LineColor = Color.Silver
        Chart1.ChartAreas(1).AxisY2.MajorTickMark.Interval = AutoSize
        Chart1.ChartAreas(1).AxisY2.MajorTickMark.LineWidth = 1
        Chart1.ChartAreas(1).AxisY2.MajorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot
        Chart1.ChartAreas(1).AxisY2.MinorTickMark.LineColor = ColorTranslator.FromHtml(colGridMinorX)
        Chart1.ChartAreas(1).AxisY2.MinorTickMark.Interval = AutoSize
        Chart1.ChartAreas(1).AxisY2.MinorTickMark.LineWidth = 1
        Chart1.ChartAreas(1).AxisY2.MinorTickMark.LineDashStyle = DataVisualization.Charting.ChartDashStyle.Dot

        ' ---- Positions ----

        Chart1.ChartAreas(0).Position.Auto = True
        ' Position values are percentages of the whole chart: the upper area spans X 2 to 97 (2 +
        ' 95) and Y 3 to 68 (3 + 65).
        Chart1.ChartAreas(0).Position.Height = 65
        Chart1.ChartAreas(0).Position.Width = 95

        Chart1.ChartAreas(0).Position.X = 2     'X Position in percentage
        Chart1.ChartAreas(0).Position.Y = 3     'Y Position in percentage

        ' The lower area starts at Y 70, two points below the upper area's bottom at 68, and with
        ' height 25 ends at 95, leaving 5 percent free at the bottom; if the upper Y or Height
        ' changes, this Y must move with it or the areas overlap.
        Chart1.ChartAreas(1).Position.Auto = True
        Chart1.ChartAreas(1).Position.Height = 25 ' For 10 = 10% extra ..
        Chart1.ChartAreas(1).Position.Width = 95 ' For 10 = 10% extra ..
        Chart1.ChartAreas(1).Position.X = 2     ' X Position in percentage
        Chart1.ChartAreas(1).Position.Y = 70     ' Y Position in percentage

    End Sub


End Class
