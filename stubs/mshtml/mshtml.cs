// Stand-in for the mshtml interop interfaces (not in the net48 pack, not served, no COM on Mono):
// the document and element views ReportViewer reads a rendered page's height through.
namespace mshtml
{
    public interface IHTMLDocument2
    {
        object body { get; }
    }

    public interface IHTMLElement2
    {
        int scrollHeight { get; }
    }
}
