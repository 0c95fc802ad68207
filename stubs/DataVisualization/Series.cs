// Stand-in for System.Windows.Forms.DataVisualization (see DataVisualization.csproj): series, their points and
// the named collections of a chart.
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Linq;

namespace System.Windows.Forms.DataVisualization.Charting
{
    public class Series : DataPointCustomProperties
    {
        public Series() { Points = new DataPointCollection(this); }
        public Series(string name) : this() { Name = name; }

        internal Chart Chart { get; set; }

        public DataPointCollection Points { get; }
        public SeriesChartType ChartType { get; set; } = SeriesChartType.Column;
        public string ChartTypeName { get => ChartType.ToString(); set => ChartType = (SeriesChartType)Enum.Parse(typeof(SeriesChartType), value); }
        public string ChartArea { get; set; } = string.Empty;
        // Showing, hiding and restyling a series redraws its chart, as the chart does.
        public bool Enabled { get => _enabled; set { _enabled = value; Chart?.Invalidate(); } }
        bool _enabled = true;
        public new Color Color { get => base.Color; set { base.Color = value; Chart?.Invalidate(); } }
        public new int BorderWidth { get => base.BorderWidth; set { base.BorderWidth = value; Chart?.Invalidate(); } }
        public new ChartDashStyle BorderDashStyle { get => base.BorderDashStyle; set { base.BorderDashStyle = value; Chart?.Invalidate(); } }
        public bool IsVisibleInLegend { get; set; } = true;

        public string AxisLabel { get; set; } = string.Empty;
        public GradientStyle BackGradientStyle { get; set; }
        public ChartHatchStyle BackHatchStyle { get; set; }
        public string BackImage { get; set; } = string.Empty;
        public ChartImageAlignmentStyle BackImageAlignment { get; set; }
        public Color BackImageTransparentColor { get; set; } = Color.Empty;
        public ChartImageWrapMode BackImageWrapMode { get; set; }
        public Color BackSecondaryColor { get; set; } = Color.Empty;
        public DataPointCustomProperties EmptyPointStyle { get; set; } = new DataPointCustomProperties();
        public Font Font { get; set; } = new Font(FontFamily.GenericSansSerif, 8F);
        public bool IsValueShownAsLabel { get; set; }
        public bool IsXValueIndexed { get; set; }
        public string Label { get; set; } = string.Empty;
        public int LabelAngle { get; set; }
        public Color LabelBackColor { get; set; } = Color.Empty;
        public Color LabelBorderColor { get; set; } = Color.Empty;
        public ChartDashStyle LabelBorderDashStyle { get; set; } = ChartDashStyle.Solid;
        public int LabelBorderWidth { get; set; } = 1;
        public Color LabelForeColor { get; set; } = Color.Black;
        public string LabelFormat { get; set; } = string.Empty;
        public string LabelToolTip { get; set; } = string.Empty;
        public string Legend { get; set; } = string.Empty;
        public string LegendText { get; set; } = string.Empty;
        public string LegendToolTip { get; set; } = string.Empty;
        public string MarkerImage { get; set; } = string.Empty;
        public Color MarkerImageTransparentColor { get; set; } = Color.Empty;
        public int MarkerStep { get; set; } = 1;
        public ChartColorPalette Palette { get; set; }
        public Color ShadowColor { get; set; } = Color.FromArgb(128, 0, 0, 0);
        public int ShadowOffset { get; set; }
        public SmartLabelStyle SmartLabelStyle { get; set; } = new SmartLabelStyle();
        public string ToolTip { get; set; } = string.Empty;
        public AxisType XAxisType { get; set; }
        public string XValueMember { get; set; } = string.Empty;
        public ChartValueType XValueType { get; set; }
        public AxisType YAxisType { get; set; }
        public string YValueMembers { get; set; } = string.Empty;
        public ChartValueType YValueType { get; set; }
        public int YValuesPerPoint { get; set; } = 1;
    }

    /// <summary>The points of a series. Changes repaint the chart unless updates are suspended.</summary>
    public class DataPointCollection : Collection<DataPoint>
    {
        readonly Series _series;
        int _suspended;

        internal DataPointCollection(Series series) { _series = series; }

        /// <summary>
        /// Only the double overload exists in this stub, while the real class also has
        /// AddXY(object, params object[]) for text or date X values and several Y values.
        /// </summary>
        public int AddXY(double xValue, double yValue)
        {
            Add(new DataPoint(xValue, yValue));
            return Count - 1;
        }

        /// <summary>Replaces the points with one per X value; only the first Y source is used.</summary>
        public void DataBindXY(IEnumerable xValue, params IEnumerable[] yValues)
        {
            _suspended++;
            Clear();
            var ys = yValues[0].Cast<object>().Select(Convert.ToDouble).ToList();
            var i = 0;
            foreach (var x in xValue)
            {
                Add(new DataPoint(Convert.ToDouble(x), ys[i]));
                i++;
            }
            _suspended--;
            _Changed();
        }

        public void SuspendUpdates() => _suspended++;

        public void ResumeUpdates()
        {
            if (_suspended > 0) _suspended--;
            _Changed();
        }

        protected override void InsertItem(int index, DataPoint item) { base.InsertItem(index, item); _Changed(); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); _Changed(); }
        protected override void ClearItems() { base.ClearItems(); _Changed(); }
        protected override void SetItem(int index, DataPoint item) { base.SetItem(index, item); _Changed(); }

        void _Changed()
        {
            if (_suspended == 0) _series.Chart?.Invalidate();
        }
    }

    /// <summary>Elements found by name as well as by index. A missing name throws.</summary>
    public class ChartNamedElementCollection<T> : Collection<T> where T : ChartNamedElement
    {
        internal Chart Chart { get; set; }

        public T this[string name]
        {
            get
            {
                var item = FindByName(name);
                if (item == null) throw new ArgumentException($"An element named '{name}' does not exist.");
                return item;
            }
        }

        public T FindByName(string name) => this.FirstOrDefault(e => e.Name == name);

        public int IndexOf(string name) => IndexOf(FindByName(name));

        protected override void InsertItem(int index, T item) { base.InsertItem(index, item); Attach(item); Chart?.Invalidate(); }
        protected override void RemoveItem(int index) { base.RemoveItem(index); Chart?.Invalidate(); }
        protected override void ClearItems() { base.ClearItems(); Chart?.Invalidate(); }

        internal virtual void Attach(T item) { }
    }

    public class ChartAreaCollection : ChartNamedElementCollection<ChartArea>
    {
        internal override void Attach(ChartArea item) => item.Chart = Chart;
    }

    /// <summary>A series added without a chart area goes to the first area.</summary>
    public class SeriesCollection : ChartNamedElementCollection<Series>
    {
        internal override void Attach(Series item)
        {
            item.Chart = Chart;
            if (string.IsNullOrEmpty(item.ChartArea) && Chart != null && Chart.ChartAreas.Count > 0)
                item.ChartArea = Chart.ChartAreas[0].Name;
        }
    }

    public class TitleCollection : ChartNamedElementCollection<Title>
    {
    }
}
