// Stand-in for the maker's update checker AUTOCHECK, which can't be had here. The add-in folder's
// version file names the installed version and the update source, a folder on this machine that
// holds the new version's files and its own version file.
using System;
using System.IO;
using System.Xml.Linq;

namespace AUTOCHECK
{
    public class AppCheck
    {
        // 1 when the source publishes a newer version, 0 when it does not, -99 when it can't be read.
        public int CheckVersionForAppRole(string path, string xmlName)
        {
            try
            {
                XElement installed = XElement.Load(Path.Combine(path, xmlName));
                string source = Path.Combine(path, (string)installed.Element("UpdateSource"));
                XElement published = XElement.Load(Path.Combine(source, xmlName));
                return Version.Parse((string)published.Element("Version")) > Version.Parse((string)installed.Element("Version")) ? 1 : 0;
            }
            catch (Exception)
            {
                return -99;
            }
        }
    }
}
