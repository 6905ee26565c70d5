// Stands in for AutoCAD's Autodesk.AutoCAD.EditorInput: the plug-in only takes a document's editor.
namespace Autodesk.AutoCAD.EditorInput
{
    public class Editor
    {
    }
}
