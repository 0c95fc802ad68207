// Stand-in for System.Windows.Forms.DataVisualization (see DataVisualization.csproj): text annotations and
// groups of them.
using System.Drawing;

namespace System.Windows.Forms.DataVisualization.Charting
{
    /// <summary>
    /// Anchored at (AnchorX, AnchorY) in percent of the chart, or of the group box for a member of a
    /// group; AnchorAlignment tells which side of the annotation touches the anchor.
    /// </summary>
    public abstract class Annotation : ChartNamedElement
    {
        public ContentAlignment AnchorAlignment { get; set; } = ContentAlignment.BottomCenter;
        public double AnchorX { get; set; } = double.NaN;
        public double AnchorY { get; set; } = double.NaN;
        public double Width { get; set; } = double.NaN;
        public double Height { get; set; } = double.NaN;
        public bool Visible { get; set; } = true;
        public bool AllowSelecting { get; set; }
        public bool AllowMoving { get; set; }
        public bool AllowResizing { get; set; }
        public Color ForeColor { get; set; } = Color.Black;
        public Color BackColor { get; set; } = Color.Empty;
        public Font Font { get; set; } = new Font(FontFamily.GenericSansSerif, 8F);
    }

    public class TextAnnotation : Annotation
    {
        public string Text { get; set; } = string.Empty;
        public ContentAlignment Alignment { get; set; } = ContentAlignment.MiddleCenter;
    }

    public class AnnotationGroup : Annotation
    {
        public AnnotationCollection Annotations { get; } = new AnnotationCollection();
    }

    public class AnnotationCollection : ChartNamedElementCollection<Annotation>
    {
    }
}
