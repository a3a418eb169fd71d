// A stand-in for the chart library (System.Windows.Forms.DataVisualization), for Mono:
// the Chart control, its plain painting (areas, axes, lines, pies, legend, titles) and printing.
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Printing;
using System.Linq;

namespace System.Windows.Forms.DataVisualization.Charting
{
    public class Chart : Control, ISupportInitialize
    {
        /// <summary>
        /// Series and pie slices without a colour take these six in turn, unlike the real chart,
        /// whose default palette has other colours.
        /// </summary>
        static readonly Color[] Palette = { Color.SteelBlue, Color.Orange, Color.SeaGreen, Color.Firebrick, Color.MediumPurple, Color.Goldenrod };

        public Chart()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
            ChartAreas = new ChartNamedElementCollection<ChartArea>(this);
            Series = new ChartNamedElementCollection<Series>(this);
            Legends = new ChartNamedElementCollection<Legend>(this);
            Titles = new ChartNamedElementCollection<Title>(this);
            Printing = new PrintingManager(this);
        }

        public ChartNamedElementCollection<ChartArea> ChartAreas { get; }
        public ChartNamedElementCollection<Series> Series { get; }
        public ChartNamedElementCollection<Legend> Legends { get; }
        public ChartNamedElementCollection<Title> Titles { get; }
        public PrintingManager Printing { get; }
        public Color BackSecondaryColor { get; set; }
        public Color BorderlineColor { get; set; }
        public int BorderlineWidth { get; set; }

        public void BeginInit() { }
        public void EndInit() { Invalidate(); }

        protected override void OnPaint(PaintEventArgs e)
        {
            Draw(e.Graphics, ClientRectangle);
        }

        /// <summary>Draws the whole chart into the rectangle.</summary>
        internal void Draw(Graphics g, Rectangle bounds)
        {
            g.SmoothingMode = SmoothingMode.AntiAlias;
            using (var b = new SolidBrush(BackColor)) g.FillRectangle(b, bounds);
            var rest = bounds;

            foreach (var t in Titles)
            {
                if (string.IsNullOrEmpty(t.Text)) continue;
                int h = t.Font.Height + 4;
                using (var b = new SolidBrush(t.ForeColor))
                using (var sf = new StringFormat { Alignment = StringAlignment.Center })
                    g.DrawString(t.Text, t.Font, b, new RectangleF(rest.X, rest.Y + 2, rest.Width, h), sf);
                rest = new Rectangle(rest.X, rest.Y + h, rest.Width, rest.Height - h);
            }

            foreach (var lg in Legends.Where(l => l.Enabled))
                rest = DrawLegend(g, lg, rest);

            var autoAreas = ChartAreas.Where(a => a.Position.Auto).ToList();
            int slot = 0;
            foreach (var area in ChartAreas)
            {
                Rectangle r;
                if (area.Position.Auto)
                {
                    int h = rest.Height / autoAreas.Count;
                    r = new Rectangle(rest.X, rest.Y + slot++ * h, rest.Width, h);
                }
                else
                {
                    var p = area.Position;
                    r = new Rectangle(rest.X + (int)(rest.Width * p.X / 100), rest.Y + (int)(rest.Height * p.Y / 100),
                                      (int)(rest.Width * p.Width / 100), (int)(rest.Height * p.Height / 100));
                }
                if (r.Width > 10 && r.Height > 10) DrawArea(g, area, r);
            }
        }

        List<Series> AreaSeries(ChartArea area)
        {
            return Series.Where(s => s.Enabled && (s.ChartArea == area.Name ||
                (string.IsNullOrEmpty(s.ChartArea) && area == ChartAreas[0]))).ToList();
        }

        void DrawArea(Graphics g, ChartArea area, Rectangle r)
        {
            if (!area.BackColor.IsEmpty)
                using (var b = new SolidBrush(area.BackColor)) g.FillRectangle(b, r);
            var series = AreaSeries(area);
            var pie = series.FirstOrDefault(s => s.IsPie);
            if (pie != null) { DrawPie(g, pie, r, area.BackColor); return; }

            var font = area.AxisY.LabelStyle.Font;
            bool y2 = series.Any(s => s.YAxisType == AxisType.Secondary) || !string.IsNullOrEmpty(area.AxisY2.Title);
            var plot = Rectangle.FromLTRB(r.Left + 20 + 2 * font.Height, r.Top + font.Height / 2 + 2,
                                          r.Right - (y2 ? 20 + 2 * font.Height : 10), r.Bottom - 2 * font.Height - 6);
            if (plot.Width < 10 || plot.Height < 10) return;

            // grid lines, four divisions across each way
            for (int i = 1; i < 4; i++)
            {
                // Grid lines always split the plot into four equal parts, whereas the real chart
                // spaces them by axis intervals computed from the data.
                if (area.AxisY.MajorGrid.Enabled)
                    using (var pen = MakePen(area.AxisY.MajorGrid.LineColor, 1, area.AxisY.MajorGrid.LineDashStyle))
                        g.DrawLine(pen, plot.Left, plot.Top + plot.Height * i / 4, plot.Right, plot.Top + plot.Height * i / 4);
                if (area.AxisX.MajorGrid.Enabled)
                    using (var pen = MakePen(area.AxisX.MajorGrid.LineColor, 1, area.AxisX.MajorGrid.LineDashStyle))
                        g.DrawLine(pen, plot.Left + plot.Width * i / 4, plot.Top, plot.Left + plot.Width * i / 4, plot.Bottom);
            }

            // axis lines and titles
            using (var pen = MakePen(area.AxisX.LineColor, area.AxisX.LineWidth, area.AxisX.LineDashStyle))
                g.DrawLine(pen, plot.Left, plot.Bottom, plot.Right, plot.Bottom);
            using (var pen = MakePen(area.AxisY.LineColor, area.AxisY.LineWidth, area.AxisY.LineDashStyle))
                g.DrawLine(pen, plot.Left, plot.Top, plot.Left, plot.Bottom);
            if (y2)
                using (var pen = MakePen(area.AxisY2.LineColor, area.AxisY2.LineWidth, area.AxisY2.LineDashStyle))
                    g.DrawLine(pen, plot.Right, plot.Top, plot.Right, plot.Bottom);
            using (var sf = new StringFormat { Alignment = StringAlignment.Center })
            {
                DrawText(g, area.AxisX.Title, font, area.AxisX.TitleForeColor, new RectangleF(plot.Left, plot.Bottom + font.Height + 4, plot.Width, font.Height + 2), sf, false);
                DrawText(g, area.AxisY.Title, font, area.AxisY.TitleForeColor, new RectangleF(r.Left + 2, plot.Top, font.Height + 2, plot.Height), sf, true);
                if (y2) DrawText(g, area.AxisY2.Title, font, area.AxisY2.TitleForeColor, new RectangleF(r.Right - font.Height - 4, plot.Top, font.Height + 2, plot.Height), sf, true);
            }

            int count = series.Select(s => s.Points.Count).DefaultIfEmpty(0).Max();
            if (count == 0) return;
            // X labels: first and last point
            var first = series.First(s => s.Points.Count == count);
            using (var b = new SolidBrush(area.AxisX.LabelStyle.ForeColor))
            {
                // Only the first and last X labels are drawn, whereas the real chart labels each
                // axis interval.
                g.DrawString(XText(first.Points[0]), font, b, plot.Left, plot.Bottom + 3);
                var last = XText(first.Points[count - 1]);
                g.DrawString(last, font, b, plot.Right - g.MeasureString(last, font).Width, plot.Bottom + 3);
            }

            foreach (var axisType in new[] { AxisType.Primary, AxisType.Secondary })
            {
                var onAxis = series.Where(s => s.YAxisType == axisType && s.Points.Count > 0).ToList();
                if (onAxis.Count == 0) continue;
                // The Y range is the exact data minimum and maximum, and only those two are
                // labelled, where the real chart rounds the range out and labels each interval;
                // flat data gets plus and minus one here.
                double min = onAxis.Min(s => s.Points.Min(p => p.YValues[0]));
                double max = onAxis.Max(s => s.Points.Max(p => p.YValues[0]));
                if (max - min < 1e-9) { max += 1; min -= 1; }
                var axis = axisType == AxisType.Primary ? area.AxisY : area.AxisY2;
                using (var b = new SolidBrush(axis.LabelStyle.ForeColor))
                {
                    float lx = axisType == AxisType.Primary ? r.Left + font.Height + 4 : plot.Right + 3;
                    g.DrawString(max.ToString("0.##"), font, b, lx, plot.Top - font.Height / 2);
                    g.DrawString(min.ToString("0.##"), font, b, lx, plot.Bottom - font.Height / 2);
                }
                foreach (var s in onAxis)
                {
                    // Points are spaced evenly by index and XValue is ignored, while the real
                    // chart places them by their X values unless the series is X-indexed.
                    var pts = s.Points.Select((p, i) => new PointF(
                        plot.Left + (count == 1 ? 0 : (float)plot.Width * i / (count - 1)),
                        plot.Bottom - (float)((p.YValues[0] - min) / (max - min) * plot.Height))).ToArray();
                    // Every non-pie type except StepLine is drawn as a plain line here, so
                    // columns, points and areas look different from the real chart.
                    if (s.ChartType == SeriesChartType.StepLine)
                        pts = pts.SelectMany((p, i) => i == 0 ? new[] { p } : new[] { new PointF(p.X, pts[i - 1].Y), p }).ToArray();
                    var color = s.Color.IsEmpty ? Palette[Series.IndexOf(s) % Palette.Length] : s.Color;
                    using (var pen = new Pen(color, Math.Max(1, s.BorderWidth)))
                    {
                        if (pts.Length == 1) g.DrawEllipse(pen, pts[0].X - 1, pts[0].Y - 1, 2, 2);
                        else g.DrawLines(pen, pts);
                    }
                }
            }
        }

        void DrawPie(Graphics g, Series s, Rectangle r, Color hole)
        {
            double sum = s.Points.Sum(p => Math.Max(0, p.YValues[0]));
            int d = Math.Min(r.Width, r.Height) * 9 / 10;
            if (d < 10) return;
            var circle = new Rectangle(r.Left + (r.Width - d) / 2, r.Top + (r.Height - d) / 2, d, d);
            if (sum <= 0) return;
            float start = -90;
            for (int i = 0; i < s.Points.Count; i++)
            {
                float sweep = (float)(Math.Max(0, s.Points[i].YValues[0]) / sum * 360);
                var slice = circle;
                if (string.Equals(s.Points[i]["Exploded"], "true", StringComparison.OrdinalIgnoreCase))
                {
                    double mid = (start + sweep / 2) * Math.PI / 180;
                    slice.Offset((int)(Math.Cos(mid) * d / 20), (int)(Math.Sin(mid) * d / 20));
                }
                using (var b = new SolidBrush(PointColor(s, i))) g.FillPie(b, slice, start, sweep);
                start += sweep;
            }
            if (s.ChartType == SeriesChartType.Doughnut)
            {
                int h = d * 2 / 5;
                using (var b = new SolidBrush(hole.IsEmpty || hole.A == 0 ? BackColor : hole))
                    g.FillEllipse(b, circle.Left + (d - h) / 2, circle.Top + (d - h) / 2, h, h);
            }
        }

        Rectangle DrawLegend(Graphics g, Legend lg, Rectangle rest)
        {
            var entries = Series.Where(s => s.Enabled && (s.Legend == lg.Name || (string.IsNullOrEmpty(s.Legend) && lg == Legends[0])))
                .SelectMany(s => s.IsPie
                    ? s.Points.Select((p, i) => Tuple.Create(string.IsNullOrEmpty(p.Label) ? p.AxisLabel : p.Label, PointColor(s, i)))
                    : new[] { Tuple.Create(s.Name, s.Color.IsEmpty ? Palette[Series.IndexOf(s) % Palette.Length] : s.Color) }).ToList();
            if (entries.Count == 0) return rest;
            var font = lg.Font;
            int line = font.Height + 2;
            int width = (int)entries.Max(e => g.MeasureString(e.Item1, font).Width) + line + 10;
            Rectangle box;
            if (lg.Docking == Docking.Top || lg.Docking == Docking.Bottom)
            {
                int h = line * entries.Count + 4;
                box = new Rectangle(rest.X + (rest.Width - width) / 2, lg.Docking == Docking.Top ? rest.Y : rest.Bottom - h, width, h);
                rest = new Rectangle(rest.X, lg.Docking == Docking.Top ? rest.Y + h : rest.Y, rest.Width, rest.Height - h);
            }
            else
            {
                box = new Rectangle(lg.Docking == Docking.Left ? rest.X : rest.Right - width, rest.Y + 4, width, line * entries.Count + 4);
                rest = new Rectangle(lg.Docking == Docking.Left ? rest.X + width : rest.X, rest.Y, rest.Width - width, rest.Height);
            }
            if (!lg.BackColor.IsEmpty)
                using (var b = new SolidBrush(lg.BackColor)) g.FillRectangle(b, box);
            for (int i = 0; i < entries.Count; i++)
            {
                int y = box.Y + 2 + i * line;
                using (var b = new SolidBrush(entries[i].Item2)) g.FillRectangle(b, box.X + 2, y + 2, line - 4, line - 4);
                using (var b = new SolidBrush(ForeColor)) g.DrawString(entries[i].Item1, font, b, box.X + line + 2, y);
            }
            return rest;
        }

        static Color PointColor(Series s, int i)
        {
            var c = s.Points[i].Color;
            return c.IsEmpty ? Palette[i % Palette.Length] : c;
        }

        static string XText(DataPoint p)
        {
            return string.IsNullOrEmpty(p.AxisLabel) ? p.XValue.ToString("0.##") : p.AxisLabel.Trim();
        }

        static void DrawText(Graphics g, string text, Font font, Color color, RectangleF r, StringFormat sf, bool vertical)
        {
            if (string.IsNullOrEmpty(text)) return;
            using (var b = new SolidBrush(color))
            {
                if (!vertical) { g.DrawString(text, font, b, r, sf); return; }
                var state = g.Save();
                g.TranslateTransform(r.Left, r.Bottom);
                g.RotateTransform(-90);
                g.DrawString(text, font, b, new RectangleF(0, 0, r.Height, r.Width), sf);
                g.Restore(state);
            }
        }

        /// <summary>
        /// Only Dot and DashDot are honoured; Dash and DashDotDot come out solid here, though the
        /// real chart draws them dashed.
        /// </summary>
        static Pen MakePen(Color color, int width, ChartDashStyle style)
        {
            var pen = new Pen(color, Math.Max(1, width));
            if (style == ChartDashStyle.DashDot) pen.DashStyle = DashStyle.DashDot;
            else if (style == ChartDashStyle.Dot) pen.DashStyle = DashStyle.Dot;
            return pen;
        }
    }

    /// <summary>The chart's printing: a settable document and the chart drawn into a rectangle.</summary>
    public class PrintingManager
    {
        readonly Chart chart;
        PrintDocument document;
        internal PrintingManager(Chart chart) { this.chart = chart; }

        public PrintDocument PrintDocument
        {
            get { return document ?? (document = new PrintDocument()); }
            set { document = value; }
        }

        public void PrintPaint(Graphics graphics, Rectangle position)
        {
            var state = graphics.Save();
            graphics.SetClip(position);
            chart.Draw(graphics, position);
            graphics.Restore(state);
        }
    }
}
