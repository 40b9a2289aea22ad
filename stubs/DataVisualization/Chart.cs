// Stands in for the Chart control of System.Windows.Forms.DataVisualization.Charting, whose Chart
// throws NotImplementedException under Mono. It has only what LadderAlravia's frmGrafico uses
// and draws plainly with GDI+: axes with a value scale, each series' points at equal steps labelled
// with their X text, the legend, value labels, markers, and a plain depth when 3D is on. Point kinds
// draw markers only, bar/column kinds draw columns side by side, area kinds fill down to zero, every
// other kind draws a line (Spline a curve, StepLine steps). SaveImage writes the same picture as PNG.
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Imaging;
using System.Globalization;

namespace System.Windows.Forms.DataVisualization.Charting
{
    // Names and values 0 to 28 as in the real enumeration: frmGrafico lists them by value.
    public enum SeriesChartType
    {
        /// <summary>
        /// The real enumeration goes on past ErrorBar with BoxPlot, Renko, ThreeLineBreak, Kagi,
        /// PointAndFigure, Funnel and Pyramid, which do not exist here.
        /// </summary>
        Point, FastPoint, Bubble, Line, Spline, StepLine, FastLine, Bar, StackedBar, StackedBar100,
        Column, StackedColumn, StackedColumn100, Area, SplineArea, StepArea, StackedArea, StackedArea100,
        Pie, Doughnut, Stock, Candlestick, Range, SplineRange, RangeBar, RangeColumn, Radar, Polar, ErrorBar
    }

    /// <summary>
    /// The real enumeration also has Double, Single, the integer kinds, String, DateTime, Date and
    /// DateTimeOffset, so Time is 1 here but 10 there.
    /// </summary>
    public enum ChartValueType { Auto, Time }

    /// <summary>
    /// The real MarkerStyle has Square before Circle and several more shapes, so Circle is 1 here
    /// but 2 there.
    /// </summary>
    public enum MarkerStyle { None, Circle }

    /// <summary>
    /// The real enumeration also has Jpeg, Bmp, Tiff, Gif and the Emf formats.
    /// </summary>
    public enum ChartImageFormat { Png }

    public abstract class ChartNamedElement
    {
        string name = "";
        internal Chart Chart;

        public string Name { get { return name; } set { name = value; Invalidate(); } }

        internal void Invalidate() { if (Chart != null) Chart.Invalidate(); }
    }

    public class ChartNamedElementCollection<T> : Collection<T> where T : ChartNamedElement
    {
        readonly Chart chart;

        internal ChartNamedElementCollection(Chart chart) { this.chart = chart; }

        public T this[string name]
        {
            get
            {
                foreach (T item in this)
                    if (item.Name == name) return item;
                throw new ArgumentException("No element named '" + name + "' in the collection.");
            }
        }

        /// <summary>
        /// The real collection throws when an added element's name is already taken; here it is
        /// added anyway, and the string indexer returns the first element with that name.
        /// </summary>
        protected override void InsertItem(int index, T item) { item.Chart = chart; base.InsertItem(index, item); chart.Invalidate(); }
        protected override void ClearItems() { foreach (T item in this) item.Chart = null; base.ClearItems(); chart.Invalidate(); }
    }

    public class ChartArea : ChartNamedElement
    {
        public ChartArea() { Area3DStyle = new ChartArea3DStyle(this); }

        public ChartArea3DStyle Area3DStyle { get; private set; }
    }

    public class ChartArea3DStyle
    {
        readonly ChartArea area;
        bool enable3D;

        internal ChartArea3DStyle(ChartArea area) { this.area = area; }

        public bool Enable3D { get { return enable3D; } set { enable3D = value; area.Invalidate(); } }
    }

    public class Legend : ChartNamedElement { }

    // The form gives its title a name only, so there is no text to draw.
    public class Title : ChartNamedElement { }

    public class Series : ChartNamedElement
    {
        SeriesChartType chartType = SeriesChartType.Column;
        ChartValueType xValueType = ChartValueType.Auto;
        Color markerColor = Color.Empty;
        MarkerStyle markerStyle = MarkerStyle.None;
        int borderWidth = 1, markerBorderWidth = 1;
        bool isValueShownAsLabel;

        public Series() { Points = new DataPointCollection(this); }

        public DataPointCollection Points { get; private set; }
        public SeriesChartType ChartType { get { return chartType; } set { chartType = value; Invalidate(); } }
        public ChartValueType XValueType { get { return xValueType; } set { xValueType = value; Invalidate(); } }
        public Color MarkerColor { get { return markerColor; } set { markerColor = value; Invalidate(); } }
        public MarkerStyle MarkerStyle { get { return markerStyle; } set { markerStyle = value; Invalidate(); } }
        public int BorderWidth { get { return borderWidth; } set { borderWidth = value; Invalidate(); } }
        public int MarkerBorderWidth { get { return markerBorderWidth; } set { markerBorderWidth = value; Invalidate(); } }
        public bool IsValueShownAsLabel { get { return isValueShownAsLabel; } set { isValueShownAsLabel = value; Invalidate(); } }
    }

    public class DataPointCollection
    {
        readonly Series series;
        internal readonly List<string> Labels = new List<string>();
        internal readonly List<double> Values = new List<double>();

        internal DataPointCollection(Series series) { this.series = series; }

        // Each point takes the next step on the X axis, labelled with its X value as text (a date in
        // a Time series shows its time); only the first Y value is plotted.
        public int AddXY(object xValue, params object[] yValue)
        {
            Labels.Add(xValue is DateTime && series.XValueType == ChartValueType.Time
                ? ((DateTime)xValue).ToLongTimeString() : Convert.ToString(xValue, CultureInfo.CurrentCulture));
            Values.Add(Convert.ToDouble(yValue[0], CultureInfo.CurrentCulture));
            series.Invalidate();
            return Values.Count - 1;
        }

        public void Clear() { Labels.Clear(); Values.Clear(); series.Invalidate(); }
    }

    public class Chart : Control, ISupportInitialize
    {
        static readonly Color[] Palette = {
            Color.FromArgb(65, 140, 240), Color.FromArgb(252, 180, 65), Color.FromArgb(224, 64, 10),
            Color.FromArgb(5, 100, 146), Color.FromArgb(191, 191, 191), Color.FromArgb(26, 59, 105),
            Color.FromArgb(255, 227, 130), Color.FromArgb(18, 156, 221) };
        bool initializing;

        public Chart()
        {
            ChartAreas = new ChartNamedElementCollection<ChartArea>(this);
            Legends = new ChartNamedElementCollection<Legend>(this);
            Titles = new ChartNamedElementCollection<Title>(this);
            Series = new ChartNamedElementCollection<Series>(this);
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer |
                     ControlStyles.ResizeRedraw | ControlStyles.UserPaint, true);
            BackColor = Color.White;
        }

        public ChartNamedElementCollection<ChartArea> ChartAreas { get; private set; }
        public ChartNamedElementCollection<Legend> Legends { get; private set; }
        public ChartNamedElementCollection<Title> Titles { get; private set; }
        public ChartNamedElementCollection<Series> Series { get; private set; }

        public void BeginInit() { initializing = true; }

        public void EndInit() { initializing = false; Invalidate(); }

        // PNG is the only format here.
        public void SaveImage(string imageFileName, ChartImageFormat format)
        {
            using (Bitmap bmp = new Bitmap(Math.Max(Width, 1), Math.Max(Height, 1)))
            {
                using (Graphics g = Graphics.FromImage(bmp))
                    Draw(g, new Rectangle(0, 0, bmp.Width, bmp.Height));
                bmp.Save(imageFileName, ImageFormat.Png);
            }
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            if (!initializing) Draw(e.Graphics, ClientRectangle);
        }

        static bool IsColumn(SeriesChartType t)
        {
            return (t >= SeriesChartType.Bar && t <= SeriesChartType.StackedColumn100) ||
                   t == SeriesChartType.RangeBar || t == SeriesChartType.RangeColumn;
        }

        static bool IsArea(SeriesChartType t)
        {
            return (t >= SeriesChartType.Area && t <= SeriesChartType.StackedArea100) ||
                   t == SeriesChartType.Range || t == SeriesChartType.SplineRange;
        }

        void Draw(Graphics g, Rectangle r)
        {
            g.Clear(BackColor);
            if (ChartAreas.Count == 0) return;
            g.SmoothingMode = SmoothingMode.AntiAlias;
            Font font = Font;

            // Value range over every point, zero always in view; the longest series gives the X labels.
            double min = 0, max = 0;
            int count = 0, columns = 0, legendWidth = 0;
            List<string> labels = null;
            foreach (Series s in Series)
            {
                foreach (double v in s.Points.Values) { min = Math.Min(min, v); max = Math.Max(max, v); }
                if (labels == null || s.Points.Labels.Count > count) { count = s.Points.Labels.Count; labels = s.Points.Labels; }
                if (IsColumn(s.ChartType)) columns++;
                if (Legends.Count > 0) legendWidth = Math.Max(legendWidth, (int)g.MeasureString(s.Name, font).Width + 30);
            }
            if (max == min) max = min + 1;
            int columnSeries = columns;
            // Only the first chart area is read, for its 3D switch, and every series is drawn in
            // it; the real chart places each series in the area it names.
            int depth = ChartAreas[0].Area3DStyle.Enable3D ? 15 : 0;
            Rectangle plot = Rectangle.FromLTRB(r.Left + 60, r.Top + 20 + depth, r.Right - 10 - depth - legendWidth, r.Bottom - 30);
            if (plot.Width < 10 || plot.Height < 10) return;
            Func<double, float> y = v => plot.Bottom - (float)((v - min) / (max - min) * plot.Height);
            float slot = plot.Width / (float)Math.Max(count, 1);

            using (Pen axis = new Pen(Color.Black), grid = new Pen(Color.LightGray))
            {
                if (depth > 0)
                {
                    g.DrawRectangle(grid, plot.Left + depth, plot.Top - depth, plot.Width, plot.Height);
                    g.DrawLine(grid, plot.Left, plot.Top, plot.Left + depth, plot.Top - depth);
                    g.DrawLine(grid, plot.Left, plot.Bottom, plot.Left + depth, plot.Bottom - depth);
                    g.DrawLine(grid, plot.Right, plot.Bottom, plot.Right + depth, plot.Bottom - depth);
                }
                for (int i = 0; i <= 5; i++)
                {
                    double v = min + (max - min) * i / 5;
                    string text = v.ToString("G6", CultureInfo.CurrentCulture);
                    SizeF size = g.MeasureString(text, font);
                    g.DrawLine(grid, plot.Left + depth, y(v) - depth, plot.Right + depth, y(v) - depth);
                    g.DrawString(text, font, Brushes.Black, plot.Left - size.Width - 4, y(v) - size.Height / 2);
                }
                g.DrawLine(axis, plot.Left, plot.Top, plot.Left, plot.Bottom);
                g.DrawLine(axis, plot.Left, plot.Bottom, plot.Right, plot.Bottom);
                if (labels != null && count > 0)
                {
                    float widest = 1;
                    foreach (string l in labels) widest = Math.Max(widest, g.MeasureString(l, font).Width);
                    int step = Math.Max(1, (int)Math.Ceiling((widest + 8) / slot));
                    for (int i = 0; i < count; i += step)
                    {
                        float x = plot.Left + slot * (i + 0.5f);
                        g.DrawLine(axis, x, plot.Bottom, x, plot.Bottom + 3);
                        g.DrawString(labels[i], font, Brushes.Black, x - g.MeasureString(labels[i], font).Width / 2, plot.Bottom + 5);
                    }
                }
            }

            // Back to front: the first series stands in front when 3D gives them depth.
            for (int k = Series.Count - 1; k >= 0; k--)
            {
                Series s = Series[k];
                Color color = Palette[k % Palette.Length];
                float shift = depth * k / (float)Series.Count;
                float zero = y(0) - shift;
                PointF[] pts = new PointF[s.Points.Values.Count];
                for (int i = 0; i < pts.Length; i++)
                    pts[i] = new PointF(plot.Left + slot * (i + 0.5f) + shift, y(s.Points.Values[i]) - shift);
                using (Pen pen = new Pen(color, s.BorderWidth))
                using (Brush brush = new SolidBrush(color))
                {
                    // The real chart draws Bar kinds as horizontal bars and stacks the Stacked
                    // kinds; here each of them is a vertical column beside the others in its step.
                    if (IsColumn(s.ChartType))
                    {
                        columns--;
                        float w = slot * 0.8f / columnSeries;
                        for (int i = 0; i < pts.Length; i++)
                        {
                            float x = plot.Left + shift + slot * (i + 0.1f) + w * columns;
                            g.FillRectangle(brush, x, Math.Min(zero, pts[i].Y), w, Math.Abs(zero - pts[i].Y));
                            pts[i].X = x + w / 2;
                        }
                    }
                    else if (IsArea(s.ChartType) && pts.Length > 1)
                    {
                        List<PointF> poly = new List<PointF>(pts);
                        poly.Add(new PointF(pts[pts.Length - 1].X, zero));
                        poly.Add(new PointF(pts[0].X, zero));
                        g.FillPolygon(brush, poly.ToArray());
                    }
                    else if (s.ChartType > SeriesChartType.Bubble && pts.Length > 1)
                    {
                        if (s.ChartType == SeriesChartType.Spline)
                            g.DrawCurve(pen, pts);
                        else if (s.ChartType == SeriesChartType.StepLine)
                        {
                            List<PointF> steps = new List<PointF> { pts[0] };
                            for (int i = 1; i < pts.Length; i++) { steps.Add(new PointF(pts[i].X, pts[i - 1].Y)); steps.Add(pts[i]); }
                            g.DrawLines(pen, steps.ToArray());
                        }
                        else
                            g.DrawLines(pen, pts);
                    }
                }
                // Point kinds show circles even without a marker style; the border widens the marker.
                float d = 5 + s.MarkerBorderWidth;
                if (s.MarkerStyle == MarkerStyle.Circle || s.ChartType <= SeriesChartType.Bubble)
                    using (Brush marker = new SolidBrush(s.MarkerColor.IsEmpty ? color : s.MarkerColor))
                        foreach (PointF p in pts) g.FillEllipse(marker, p.X - d / 2, p.Y - d / 2, d, d);
                if (s.IsValueShownAsLabel)
                    for (int i = 0; i < pts.Length; i++)
                    {
                        string text = s.Points.Values[i].ToString(CultureInfo.CurrentCulture);
                        SizeF size = g.MeasureString(text, font);
                        g.DrawString(text, font, Brushes.Black, pts[i].X - size.Width / 2, pts[i].Y - size.Height - d / 2);
                    }
            }

            if (legendWidth > 0)
                for (int k = 0; k < Series.Count; k++)
                {
                    float top = plot.Top + k * (font.Height + 4);
                    using (Brush box = new SolidBrush(Palette[k % Palette.Length]))
                        g.FillRectangle(box, r.Right - legendWidth, top + 2, 20, font.Height - 4);
                    g.DrawString(Series[k].Name, font, Brushes.Black, r.Right - legendWidth + 24, top);
                }
        }
    }
}
