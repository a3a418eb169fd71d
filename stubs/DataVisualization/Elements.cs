// A stand-in for the chart library (System.Windows.Forms.DataVisualization), for Mono:
// the chart's elements and their named collections, with only the members the AD60 App uses.
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Globalization;
using System.Linq;

namespace System.Windows.Forms.DataVisualization.Charting
{
    public enum SeriesChartType { Line, Spline, StepLine, FastLine, StackedColumn, Pie, Doughnut }
    public enum ChartDashStyle { NotSet, DashDot, Dot, Solid }
    public enum AxisType { Primary, Secondary }
    public enum Docking { Top, Right, Bottom, Left }
    public enum ChartValueType { Auto, Double, String }
    public enum AreaAlignmentStyles { None, PlotPosition }

    /// <summary>An element kept in a chart; a change asks the chart to paint again.</summary>
    public abstract class ChartElement
    {
        internal Chart Chart;
        public string Name { get; set; }
        internal void Changed() { Chart?.Invalidate(); }
        internal virtual void SetChart(Chart chart) { Chart = chart; }
    }

    /// <summary>Elements found by number or by name; Add(name) makes and returns a new one.</summary>
    public class ChartNamedElementCollection<T> : Collection<T> where T : ChartElement, new()
    {
        readonly Chart chart;
        internal ChartNamedElementCollection(Chart chart) { this.chart = chart; }

        public T this[string name]
        {
            get
            {
                var e = this.FirstOrDefault(x => x.Name == name);
                if (e == null) throw new ArgumentException("No chart element named '" + name + "'.");
                return e;
            }
        }

        public T Add(string name)
        {
            var e = new T { Name = name };
            Add(e);
            return e;
        }

        /// <summary>
        /// The library refuses an element whose name is already in the collection with an
        /// ArgumentException; this stub has no such check and adds the duplicate, so the name
        /// indexer then returns only the first element with that name.
        /// </summary>
        protected override void InsertItem(int index, T item)
        {
            if (item.Name == null) item.Name = typeof(T).Name + (Count + 1);
            item.SetChart(chart);
            base.InsertItem(index, item);
            chart.Invalidate();
        }
        protected override void SetItem(int index, T item) { item.SetChart(chart); base.SetItem(index, item); chart.Invalidate(); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); chart.Invalidate(); }
        protected override void ClearItems() { base.ClearItems(); chart.Invalidate(); }
    }

    /// <summary>Custom properties kept as "Name=Value, Name=Value" and read or set one by one.</summary>
    public abstract class CustomPropertiesElement : ChartElement
    {
        readonly Dictionary<string, string> props = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);

        public string this[string name]
        {
            get { string v; return props.TryGetValue(name, out v) ? v : null; }
            set { props[name] = value; Changed(); }
        }

        public string CustomProperties
        {
            get { return string.Join(", ", props.Select(p => p.Key + "=" + p.Value)); }
            set
            {
                props.Clear();
                foreach (var part in (value ?? "").Split(','))
                {
                    int i = part.IndexOf('=');
                    if (i > 0) props[part.Substring(0, i).Trim()] = part.Substring(i + 1).Trim();
                }
                Changed();
            }
        }
    }

    public class DataPoint : CustomPropertiesElement
    {
        internal Series Series;
        Color color = Color.Empty;
        public DataPoint(double xValue, double yValue) { XValue = xValue; YValues = new[] { yValue }; }

        public double XValue { get; set; }
        public double[] YValues { get; set; }
        /// <summary>The text of a text X value.</summary>
        public string AxisLabel { get; set; } = "";
        public string Label { get; set; } = "";
        public Color Color { get { return color; } set { color = value; Series?.Changed(); } }
    }

    public class DataPointCollection : Collection<DataPoint>
    {
        readonly Series series;
        internal DataPointCollection(Series series) { this.series = series; }

        /// <summary>Adds a point: a text X becomes its label, a numeric X its value.</summary>
        public int AddXY(object xValue, object yValue)
        {
            var p = new DataPoint(0, Convert.ToDouble(yValue, CultureInfo.CurrentCulture));
            if (xValue is string) p.AxisLabel = (string)xValue;
            else p.XValue = Convert.ToDouble(xValue, CultureInfo.CurrentCulture);
            Add(p);
            return Count - 1;
        }

        /// <summary>Replaces the points by one point per pair of X and Y values.</summary>
        public void DataBindXY(IEnumerable xValues, IEnumerable yValues)
        {
            Clear();
            var ys = yValues.Cast<object>().GetEnumerator();
            foreach (var x in xValues)
            {
                if (!ys.MoveNext()) break;
                AddXY(x, ys.Current);
            }
        }

        protected override void InsertItem(int index, DataPoint item) { item.Series = series; base.InsertItem(index, item); series.Changed(); }
        protected override void SetItem(int index, DataPoint item) { item.Series = series; base.SetItem(index, item); series.Changed(); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); series.Changed(); }
        protected override void ClearItems() { base.ClearItems(); series.Changed(); }
    }

    public class Series : CustomPropertiesElement
    {
        SeriesChartType chartType = SeriesChartType.Line;
        Color color = Color.Empty;
        bool enabled = true;

        public Series() { Points = new DataPointCollection(this); }

        public DataPointCollection Points { get; }
        public SeriesChartType ChartType { get { return chartType; } set { chartType = value; Changed(); } }
        public Color Color { get { return color; } set { color = value; Changed(); } }
        public bool Enabled { get { return enabled; } set { enabled = value; Changed(); } }
        public Color BorderColor { get; set; }
        public int BorderWidth { get; set; } = 1;
        /// <summary>The name of the chart area the series is drawn in.</summary>
        public string ChartArea { get; set; } = "";
        /// <summary>The name of the legend that lists the series.</summary>
        public string Legend { get; set; } = "";
        public AxisType YAxisType { get; set; }
        public ChartValueType XValueType { get; set; }
        public ChartValueType YValueType { get; set; }

        internal bool IsPie { get { return chartType == SeriesChartType.Pie || chartType == SeriesChartType.Doughnut; } }
    }

    public class ElementPosition
    {
        float x, y, width, height;
        public bool Auto { get; set; } = true;
        public float X { get { return x; } set { x = value; Auto = false; } }
        public float Y { get { return y; } set { y = value; Auto = false; } }
        public float Width { get { return width; } set { width = value; Auto = false; } }
        public float Height { get { return height; } set { height = value; Auto = false; } }
    }

    public class Grid
    {
        public bool Enabled { get; set; } = true;
        public double Interval { get; set; }
        public Color LineColor { get; set; } = Color.Black;
        public ChartDashStyle LineDashStyle { get; set; } = ChartDashStyle.Solid;
        public int LineWidth { get; set; } = 1;
    }

    public class TickMark : Grid { }

    public class LabelStyle
    {
        public Font Font { get; set; } = new Font("Microsoft Sans Serif", 8F);
        public Color ForeColor { get; set; } = Color.Black;
        public bool IsEndLabelVisible { get; set; } = true;
    }

    public class Axis
    {
        public string Title { get; set; } = "";
        public Color TitleForeColor { get; set; } = Color.Black;
        public Color LineColor { get; set; } = Color.Black;
        public int LineWidth { get; set; } = 1;
        public ChartDashStyle LineDashStyle { get; set; } = ChartDashStyle.Solid;
        public double Interval { get; set; }
        public bool IsMarginVisible { get; set; } = true;
        public LabelStyle LabelStyle { get; } = new LabelStyle();
        public Grid MajorGrid { get; } = new Grid();
        public Grid MinorGrid { get; } = new Grid { Enabled = false };
        public TickMark MajorTickMark { get; } = new TickMark();
        public TickMark MinorTickMark { get; } = new TickMark { Enabled = false };
    }

    public class Cursor
    {
        public bool IsUserEnabled { get; set; }
        public bool IsUserSelectionEnabled { get; set; }
    }

    public class ChartArea3DStyle
    {
        public bool Enable3D { get; set; }
        public bool IsClustered { get; set; }
        public bool IsRightAngleAxes { get; set; } = true;
        public int Perspective { get; set; }
        public int PointGapDepth { get; set; } = 100;
        public int Rotation { get; set; } = 30;
        public int WallWidth { get; set; } = 7;
    }

    public class ChartArea : ChartElement
    {
        public Color BackColor { get; set; } = Color.Empty;
        public Color BackSecondaryColor { get; set; }
        public Color BorderColor { get; set; }
        public int BorderWidth { get; set; }
        public Color ShadowColor { get; set; }
        public ElementPosition Position { get; } = new ElementPosition();
        public Axis AxisX { get; } = new Axis();
        public Axis AxisY { get; } = new Axis();
        public Axis AxisY2 { get; } = new Axis();
        public Cursor CursorX { get; } = new Cursor();
        public string AlignWithChartArea { get; set; } = "";
        public AreaAlignmentStyles AlignmentStyle { get; set; }
        public ChartArea3DStyle Area3DStyle { get; } = new ChartArea3DStyle();
    }

    public class Legend : ChartElement
    {
        bool enabled = true;
        public bool Enabled { get { return enabled; } set { enabled = value; Changed(); } }
        public StringAlignment Alignment { get; set; }
        public Color BackColor { get; set; } = Color.Empty;
        public Docking Docking { get; set; } = Docking.Right;
        public Font Font { get; set; } = new Font("Microsoft Sans Serif", 8F);
        public bool IsTextAutoFit { get; set; } = true;
    }

    public class Title : ChartElement
    {
        string text = "";
        public string Text { get { return text; } set { text = value; Changed(); } }
        public Font Font { get; set; } = new Font("Microsoft Sans Serif", 8F);
        public Color ForeColor { get; set; } = Color.Black;
        public Color ShadowColor { get; set; }
        public ChartDashStyle BorderDashStyle { get; set; }
    }
}
