// Stand-in for the maker's updater, which can't be had here. It runs from the add-in folder and
// copies the files of the update source that the folder's BRAVETIXVersion.xml names into that folder.
using System;
using System.IO;
using System.Xml.Linq;

namespace BRAVETIXAutoUpdate
{
    public static class Program
    {
        public static void Main()
        {
            // The plug-in starts it as folder + "\BRAVETIXAutoUpdate.exe", which Mono keeps in the path as it is.
            string folder = Path.GetDirectoryName(typeof(Program).Assembly.Location.Replace('\\', Path.DirectorySeparatorChar));
            XElement installed = XElement.Load(Path.Combine(folder, "BRAVETIXVersion.xml"));
            string source = Path.GetFullPath(Path.Combine(folder, (string)installed.Element("UpdateSource")));
            foreach (string file in Directory.GetFiles(source, "*", SearchOption.AllDirectories))
            {
                string target = Path.Combine(folder, file.Substring(source.Length).TrimStart(Path.DirectorySeparatorChar));
                Directory.CreateDirectory(Path.GetDirectoryName(target));
                File.Copy(file, target, true);
            }
            Console.WriteLine("Installed the version in " + source + " into " + folder);
        }
    }
}
