// Stands in for AutoCAD's Autodesk.AutoCAD.Runtime: what the plug-in declares its command and its
// load entry with. AcadHost reads them.
using System;

namespace Autodesk.AutoCAD.Runtime
{
    public enum CommandFlags
    {
        Session = 2
    }

    [AttributeUsage(AttributeTargets.Method)]
    public sealed class CommandMethodAttribute : Attribute
    {
        public CommandMethodAttribute(string globalName, CommandFlags flags)
        {
            GlobalName = globalName;
        }

        public string GlobalName { get; }
    }

    public interface IExtensionApplication
    {
        void Initialize();
        void Terminate();
    }
}
