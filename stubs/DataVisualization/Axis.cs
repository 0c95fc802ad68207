// Stand-in for System.Windows.Forms.DataVisualization (see DataVisualization.csproj): chart areas, their axes,
// scale views and scroll bars.
using System.Drawing;

namespace System.Windows.Forms.DataVisualization.Charting
{
    public class ChartArea : ChartNamedElement, IDisposable
    {
        Chart _chart;

        public ChartArea() : this(string.Empty) { }

        public ChartArea(string name)
        {
            Name = name;
            AxisX = new Axis();
            AxisY = new Axis();
        }

        internal Chart Chart
        {
            get => _chart;
            set { _chart = value; CursorX.Chart = value; CursorY.Chart = value; }
        }

        public Color BackColor { get; set; } = Color.Empty;
        public Color BorderColor { get; set; } = Color.Black;
        public ChartDashStyle BorderDashStyle { get; set; } = ChartDashStyle.NotSet;
        public int BorderWidth { get; set; } = 1;
        public ElementPosition Position { get; set; } = new ElementPosition();
        public ElementPosition InnerPlotPosition { get; set; } = new ElementPosition();
        public Axis AxisX { get; }
        public Axis AxisY { get; }
        public Cursor CursorX { get; } = new Cursor();
        public Cursor CursorY { get; } = new Cursor();

        /// <summary>The inner plot rectangle in pixels at the last drawing.</summary>
        internal RectangleF InnerRect { get; set; }

        public void Dispose() { }
    }

    /// <summary>
    /// NaN Minimum or Maximum scale to the data. ActualMinimum and ActualMaximum hold the scale of the
    /// last drawing.
    /// </summary>
    public class Axis : ChartNamedElement
    {
        double _minimum = double.NaN, _maximum = double.NaN;

        public Axis()
        {
            ScaleView = new AxisScaleView(this);
        }

        public double Minimum { get => _minimum; set { _minimum = value; ActualMinimum = value; } }
        public double Maximum { get => _maximum; set { _maximum = value; ActualMaximum = value; } }
        public double Interval { get; set; }
        public double IntervalOffset { get; set; }
        public string Title { get; set; } = string.Empty;
        public Font TitleFont { get; set; } = new Font(FontFamily.GenericSansSerif, 8F);
        public LabelStyle LabelStyle { get; set; } = new LabelStyle();
        public Grid MajorGrid { get; set; } = new Grid();
        public Grid MinorGrid { get; set; } = new Grid { Enabled = false };
        public TickMark MajorTickMark { get; set; } = new TickMark();
        public TickMark MinorTickMark { get; set; } = new TickMark { Enabled = false };
        public AxisEnabled Enabled { get; set; }
        public int LineWidth { get; set; } = 1;
        public Color LineColor { get; set; } = Color.Black;
        public bool IsStartedFromZero { get; set; } = true;
        public AxisScaleView ScaleView { get; set; }
        public AxisScrollBar ScrollBar { get; set; } = new AxisScrollBar();
        public CustomLabelCollection CustomLabels { get; } = new CustomLabelCollection();

        internal double ActualMinimum { get; set; } = double.NaN;
        internal double ActualMaximum { get; set; } = double.NaN;
    }

    /// <summary>The zoomed window of an axis: Position to Position + Size; NaN when not zoomed.</summary>
    public class AxisScaleView
    {
        readonly Axis _axis;

        internal AxisScaleView(Axis axis) { _axis = axis; }

        public double Position { get; set; } = double.NaN;
        public double Size { get; set; } = double.NaN;
        public bool Zoomable { get; set; } = true;
        public double SmallScrollSize { get; set; } = double.NaN;
        public double SmallScrollMinSize { get; set; } = 1;

        public bool IsZoomed => !double.IsNaN(Position) && !double.IsNaN(Size) && Size > 0;
        public double ViewMinimum => IsZoomed ? Position : _axis.ActualMinimum;
        public double ViewMaximum => IsZoomed ? Position + Size : _axis.ActualMaximum;

        public void Zoom(double viewPosition, double viewSize, DateTimeIntervalType viewSizeType)
        {
            Position = viewPosition;
            Size = viewSize;
        }

        public void ZoomReset(int numberOfViews)
        {
            Position = double.NaN;
            Size = double.NaN;
        }

        /// <summary>Moves a zoomed view by SmallScrollSize, kept inside the axis scale.</summary>
        public void Scroll(ScrollType scrollType)
        {
            if (!IsZoomed) return;
            var step = double.IsNaN(SmallScrollSize) ? Size / 10 : SmallScrollSize;
            if (scrollType == ScrollType.SmallIncrement || scrollType == ScrollType.LargeIncrement) Position += step;
            if (scrollType == ScrollType.SmallDecrement || scrollType == ScrollType.LargeDecrement) Position -= step;
            if (!double.IsNaN(_axis.ActualMaximum)) Position = Math.Min(Position, _axis.ActualMaximum - Size);
            if (!double.IsNaN(_axis.ActualMinimum)) Position = Math.Max(Position, _axis.ActualMinimum);
        }
    }

    public class AxisScrollBar
    {
        public bool IsPositionedInside { get; set; } = true;
        public double Size { get; set; } = 14;
        public ScrollBarButtonStyles ButtonStyle { get; set; } = ScrollBarButtonStyles.All;
        public Color BackColor { get; set; } = Color.White;
        public Color ButtonColor { get; set; } = Color.LightGray;
        public Color LineColor { get; set; } = Color.Black;
    }
}
