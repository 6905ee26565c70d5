// Stands in for AutoCAD as the program that loads the plug-in: it loads the plug-in DLL, calls
// Initialize on its IExtensionApplication class, shows the menus and toolbars, then runs the commands
// typed at its prompt until the input ends or a command quits it.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using Autodesk.AutoCAD.ApplicationServices;
using Autodesk.AutoCAD.Runtime;

namespace AcadHost
{
    public class Host
    {
        private readonly Assembly plugin;
        // One instance of each command class for the whole session.
        private readonly Dictionary<Type, object> instances = new Dictionary<Type, object>();

        public Host(Assembly plugin)
        {
            this.plugin = plugin;
        }

        [STAThread]
        public static int Main(string[] args)
        {
            if (args.Length != 1)
            {
                Console.Error.WriteLine("usage: AcadHost.exe <plug-in.dll>");
                return 2;
            }
            string folder = Path.GetDirectoryName(Path.GetFullPath(args[0]));
            AppDomain.CurrentDomain.AssemblyResolve += (sender, e) =>
            {
                string file = Path.Combine(folder, new AssemblyName(e.Name).Name + ".dll");
                return File.Exists(file) ? Assembly.LoadFrom(file) : null;
            };
            var host = new Host(Assembly.LoadFrom(args[0]));
            host.Initialize();
            foreach (var menu in Application.AcadApplication.MenuBar)
                Console.WriteLine("Menu " + menu.Name + ": " + string.Join(", ", menu.Select(i => i.Label)));
            foreach (var toolbar in Application.AcadApplication.MenuGroups.Item("acad").Toolbars)
                Console.WriteLine("Toolbar " + toolbar.Name + ": " + string.Join(", ", toolbar.Select(i => i.Name)));
            bool quit = false;
            Application.BeginQuit += (sender, e) => quit = true;
            Console.Write("Command: ");
            string line;
            while (!quit && (line = Console.ReadLine()) != null)
            {
                string name = line.Trim();
                if (name.Length > 0 && !host.Run(name))
                    Console.WriteLine("Unknown command \"" + name + "\".");
                Console.Write("Command: ");
            }
            return 0;
        }

        public void Initialize()
        {
            foreach (Type type in plugin.GetTypes().Where(t => typeof(IExtensionApplication).IsAssignableFrom(t)))
                ((IExtensionApplication)Activator.CreateInstance(type)).Initialize();
        }

        // Runs the method whose CommandMethod carries the name; false when none does.
        public bool Run(string name)
        {
            foreach (Type type in plugin.GetTypes())
            {
                foreach (MethodInfo method in type.GetMethods())
                {
                    var command = method.GetCustomAttribute<CommandMethodAttribute>();
                    if (command == null || !command.GlobalName.Equals(name, StringComparison.OrdinalIgnoreCase))
                        continue;
                    object instance = null;
                    if (!method.IsStatic && !instances.TryGetValue(type, out instance))
                        instances[type] = instance = Activator.CreateInstance(type);
                    method.Invoke(instance, null);
                    return true;
                }
            }
            return false;
        }
    }
}
