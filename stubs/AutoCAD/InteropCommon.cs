// Stands in for AutoCAD's COM interface Autodesk.AutoCAD.Interop.Common: entities as the selection
// sets hand them out, text styles and the enumerations that the plug-in passes.
namespace Autodesk.AutoCAD.Interop.Common
{
    public interface AcadEntity
    {
    }

    public interface AcadBlockReference : AcadEntity
    {
    }

    public class AcadTextStyle
    {
        public string Name { get; internal set; }
        public string BigFontFile { get; set; }
    }

    public enum AcSelect
    {
        acSelectionSetWindow = 0
    }

    public enum AcRegenType
    {
        acAllViewports = 1
    }

    public enum AcToolbarDockStatus
    {
        acToolbarDockTop = 0
    }
}
