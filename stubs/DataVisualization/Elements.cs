// Stand-in for System.Windows.Forms.DataVisualization (see DataVisualization.csproj): positions, grids, labels,
// titles, cursors and the small value classes.
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Drawing;
using System.Linq;

namespace System.Windows.Forms.DataVisualization.Charting
{
    public abstract class ChartElement
    {
        public object Tag { get; set; }
    }

    public abstract class ChartNamedElement : ChartElement
    {
        public virtual string Name { get; set; } = string.Empty;
    }

    /// <summary>A rectangle in percent of its container. Auto until a value is set.</summary>
    public class ElementPosition : ChartElement
    {
        float _x, _y, _width, _height;

        public ElementPosition() { Auto = true; }
        public ElementPosition(float x, float y, float width, float height) { FromRectangleF(new RectangleF(x, y, width, height)); }

        public bool Auto { get; set; }
        public float X { get => _x; set { _x = value; Auto = false; } }
        public float Y { get => _y; set { _y = value; Auto = false; } }
        public float Width { get => _width; set { _width = value; Auto = false; } }
        public float Height { get => _height; set { _height = value; Auto = false; } }

        public void FromRectangleF(RectangleF rect)
        {
            _x = rect.X; _y = rect.Y; _width = rect.Width; _height = rect.Height;
            Auto = false;
        }

        public RectangleF ToRectangleF() => new RectangleF(_x, _y, _width, _height);
    }

    public class Grid
    {
        public bool Enabled { get; set; } = true;
        public double Interval { get; set; } = double.NaN;
        public double IntervalOffset { get; set; } = double.NaN;
        public Color LineColor { get; set; } = Color.Black;
        public ChartDashStyle LineDashStyle { get; set; } = ChartDashStyle.Solid;
        public int LineWidth { get; set; } = 1;
    }

    /// <summary>
    /// Tick marks add nothing to Grid in this stub, unlike the library's TickMark, which also has a
    /// Size and a TickMarkStyle.
    /// </summary>
    public class TickMark : Grid
    {
    }

    public class LabelStyle
    {
        public bool Enabled { get; set; } = true;
        public string Format { get; set; } = string.Empty;
        public Font Font { get; set; } = new Font(FontFamily.GenericSansSerif, 8F);
        public Color ForeColor { get; set; } = Color.Black;
    }

    public class CustomLabel : ChartNamedElement
    {
        public string Text { get; set; } = string.Empty;
        public double FromPosition { get; set; }
        public double ToPosition { get; set; }
        public int RowIndex { get; set; }
        public LabelMarkStyle LabelMark { get; set; }
    }

    public class CustomLabelCollection : Collection<CustomLabel>
    {
    }

    public class Title : ChartNamedElement
    {
        public ElementPosition Position { get; set; } = new ElementPosition();
        public string Text { get; set; } = string.Empty;
        public Font Font { get; set; } = new Font(FontFamily.GenericSansSerif, 8F);
        public Color ForeColor { get; set; } = Color.Black;
        public Color BackColor { get; set; } = Color.Empty;
    }

    /// <summary>The vertical cursor line of a chart area. NaN positions draw nothing.</summary>
    public class Cursor : IDisposable
    {
        public bool AutoScroll { get; set; } = true;
        public bool IsUserEnabled { get; set; }
        public bool IsUserSelectionEnabled { get; set; }
        public double Interval { get; set; } = 1;
        public ChartDashStyle LineDashStyle { get; set; } = ChartDashStyle.Solid;
        public int LineWidth { get; set; } = 1;
        public Color LineColor { get; set; } = Color.Red;
        public Color SelectionColor { get; set; } = Color.LightGray;
        public double SelectionStart { get; set; } = double.NaN;
        public double SelectionEnd { get; set; } = double.NaN;
        public double Position { get; set; } = double.NaN;

        internal Chart Chart { get; set; }

        public void SetCursorPosition(double newPosition)
        {
            Position = newPosition;
            Chart?.Invalidate();
        }

        public void Dispose() { }
    }

    public class ChartGraphics
    {
        public ChartGraphics(Graphics graphics) { Graphics = graphics; }
        public Graphics Graphics { get; }
    }

    public class ChartPaintEventArgs : EventArgs
    {
        public ChartPaintEventArgs(object chartElement, ChartGraphics chartGraphics)
        {
            ChartElement = chartElement;
            ChartGraphics = chartGraphics;
        }

        public object ChartElement { get; }
        public ChartGraphics ChartGraphics { get; }
    }

    public class CursorEventArgs : EventArgs
    {
        public CursorEventArgs(ChartArea chartArea, double newPosition)
        {
            ChartArea = chartArea;
            NewPosition = newPosition;
        }

        public ChartArea ChartArea { get; }
        public double NewPosition { get; set; }
    }

    public class SmartLabelStyle
    {
        public bool Enabled { get; set; } = true;
    }

    /// <summary>Named string settings of a series or point.</summary>
    public class CustomProperties
    {
        internal readonly Dictionary<string, string> Values = new Dictionary<string, string>();

        public override string ToString() => string.Join(", ", Values.Select(kv => kv.Key + "=" + kv.Value));

        internal void Parse(string text)
        {
            Values.Clear();
            foreach (var pair in (text ?? string.Empty).Split(','))
            {
                var parts = pair.Split('=');
                if (parts.Length == 2) Values[parts[0].Trim()] = parts[1].Trim();
            }
        }
    }

    public class DataPointCustomProperties : ChartNamedElement
    {
        readonly CustomProperties _properties = new CustomProperties();

        public Color Color { get; set; } = Color.Empty;
        public Color BorderColor { get; set; } = Color.Empty;
        public ChartDashStyle BorderDashStyle { get; set; } = ChartDashStyle.Solid;
        public int BorderWidth { get; set; } = 1;
        public MarkerStyle MarkerStyle { get; set; }
        public int MarkerSize { get; set; } = 5;
        public Color MarkerColor { get; set; } = Color.Empty;
        public Color MarkerBorderColor { get; set; } = Color.Empty;
        public int MarkerBorderWidth { get; set; } = 1;

        public string CustomProperties { get => _properties.ToString(); set => _properties.Parse(value); }

        public CustomProperties CustomPropertiesExtended
        {
            get => _properties;
            set
            {
                if (ReferenceEquals(value, _properties)) return;
                _properties.Parse(value?.ToString());
            }
        }

        public void SetCustomProperty(string name, string propertyValue) => _properties.Values[name] = propertyValue;

        public string GetCustomProperty(string name) => _properties.Values.TryGetValue(name, out var v) ? v : string.Empty;
    }

    public class DataPoint : DataPointCustomProperties
    {
        public DataPoint() { YValues = new double[] { 0 }; }
        public DataPoint(double xValue, double yValue) { XValue = xValue; YValues = new[] { yValue }; }

        public double XValue { get; set; }
        public double[] YValues { get; set; }
    }
}
