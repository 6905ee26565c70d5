// Stands in for AutoCAD's COM interface Autodesk.AutoCAD.Interop: the application's menus, toolbars
// and preferences, and a document's text styles, selection sets and Wblock.
using System;
using System.Collections;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Autodesk.AutoCAD.ApplicationServices;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Interop.Common;

namespace Autodesk.AutoCAD.Interop
{
    // The collections' shared part: Count, Item and For Each.
    public class AcadCollection<T> : IEnumerable<T>
    {
        internal readonly List<T> Items = new List<T>();

        public int Count
        {
            get { return Items.Count; }
        }

        public T Item(int index)
        {
            return Items[index];
        }

        // Puts an item at index, or at the end when index lies past it.
        internal T Insert(object index, T item)
        {
            Items.Insert(Math.Max(0, Math.Min(Convert.ToInt32(index), Items.Count)), item);
            return item;
        }

        public IEnumerator<T> GetEnumerator()
        {
            return Items.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }

    public class AcadApplication
    {
        public AcadMenuGroups MenuGroups { get; } = new AcadMenuGroups();
        public AcadMenuBar MenuBar { get; } = new AcadMenuBar();
        public AcadPreferences Preferences { get; } = new AcadPreferences();

        public AcadDocument ActiveDocument
        {
            get { return Application.DocumentManager.Active?.AcadDocument; }
        }

        /// <summary>
        /// Does nothing in this stub, unlike AutoCAD, which zooms the view to the drawing's
        /// extents.
        /// </summary>
        public void ZoomExtents()
        {
        }
    }

    public class AcadPreferences
    {
        public AcadPreferencesFiles Files { get; } = new AcadPreferencesFiles();
    }

    public class AcadPreferencesFiles
    {
        // Folders searched for font files, ';' between them; the host's own folder unless set.
        public string SupportPath { get; set; } = AppDomain.CurrentDomain.BaseDirectory;
        public string AltFontFile { get; set; }
    }

    public class AcadDocument
    {
        private readonly Document document;

        internal AcadDocument(Document document, string fileName)
        {
            this.document = document;
            Name = System.IO.Path.GetFileName(fileName);
            Path = System.IO.Path.GetDirectoryName(System.IO.Path.GetFullPath(fileName));
        }

        public AcadApplication Application
        {
            get { return Autodesk.AutoCAD.ApplicationServices.Application.AcadApplication; }
        }

        public string Name { get; }
        public string Path { get; }
        public AcadSelectionSets SelectionSets { get; } = new AcadSelectionSets();

        public IEnumerable<AcadTextStyle> TextStyles
        {
            get { return document.Database.TextStyles; }
        }

        internal IEnumerable<Entity> Entities
        {
            get { return document.Database.Entities; }
        }

        /// <summary>
        /// Empty here; AutoCAD regenerates the drawing in the viewports named.
        /// </summary>
        public void Regen(AcRegenType whichViewports)
        {
        }

        // Writes the drawing's text styles and the set's entities to a new drawing file.
        public void Wblock(string fileName, AcadSelectionSet selectionSet)
        {
            File.WriteAllLines(fileName, TextStyles.Select(s => "TextStyle " + s.Name + " " + s.BigFontFile)
                .Concat(selectionSet.Items.Select(e => ((Entity)e).Format())));
        }

        /// <summary>
        /// saveChanges is ignored, and the document is only dropped from the manager; AutoCAD saves
        /// it first when the flag is true.
        /// </summary>
        public void Close(bool saveChanges)
        {
            Autodesk.AutoCAD.ApplicationServices.Application.DocumentManager.Close(document);
        }
    }

    public class AcadSelectionSets : AcadCollection<AcadSelectionSet>
    {
        public AcadSelectionSet Add(string name)
        {
            if (Items.Any(s => s.Name.Equals(name, StringComparison.OrdinalIgnoreCase)))
                throw new ArgumentException("A selection set named " + name + " exists already.");
            var set = new AcadSelectionSet(this, name);
            Items.Add(set);
            return set;
        }
    }

    public class AcadSelectionSet : AcadCollection<AcadEntity>
    {
        private readonly AcadSelectionSets owner;

        internal AcadSelectionSet(AcadSelectionSets owner, string name)
        {
            this.owner = owner;
            Name = name;
        }

        public string Name { get; }

        // Window mode: the active document's entities whose extents lie inside the window, edges included.
        public void Select(AcSelect mode, object point1, object point2)
        {
            var min = (double[])point1;
            var max = (double[])point2;
            Items.AddRange(Application.AcadApplication.ActiveDocument.Entities.Where(e =>
                e.GeometricExtents.MinPoint.X >= min[0] && e.GeometricExtents.MinPoint.Y >= min[1] &&
                e.GeometricExtents.MaxPoint.X <= max[0] && e.GeometricExtents.MaxPoint.Y <= max[1]));
        }

        public void Delete()
        {
            owner.Items.Remove(this);
        }
    }

    public class AcadMenuGroups : AcadCollection<AcadMenuGroup>
    {
        internal AcadMenuGroups()
        {
            Items.Add(new AcadMenuGroup("acad"));
        }

        public AcadMenuGroup Item(string name)
        {
            return Items.First(g => g.Name == name);
        }
    }

    public class AcadMenuGroup
    {
        internal AcadMenuGroup(string name)
        {
            Name = name;
        }

        public string Name { get; }
        public AcadPopupMenus Menus { get; } = new AcadPopupMenus();
        public AcadToolbars Toolbars { get; } = new AcadToolbars();
    }

    public class AcadPopupMenus : AcadCollection<AcadPopupMenu>
    {
        public AcadPopupMenu Add(string menuName)
        {
            return Insert(Count, new AcadPopupMenu(menuName));
        }
    }

    public class AcadMenuBar : AcadCollection<AcadPopupMenu>
    {
    }

    public class AcadPopupMenu : AcadCollection<AcadPopupMenuItem>
    {
        internal AcadPopupMenu(string name)
        {
            Name = name;
        }

        public string Name { get; }

        public bool OnMenuBar
        {
            get { return Application.AcadApplication.MenuBar.Items.Contains(this); }
        }

        /// <summary>
        /// The macro is dropped, and the item keeps only its label; in AutoCAD the macro runs when
        /// the item is picked.
        /// </summary>
        public AcadPopupMenuItem AddMenuItem(object index, string label, string macro)
        {
            return Insert(index, new AcadPopupMenuItem { Label = label });
        }

        public void InsertInMenuBar(object index)
        {
            Application.AcadApplication.MenuBar.Insert(index, this);
        }
    }

    public class AcadPopupMenuItem
    {
        public string Label { get; internal set; }
    }

    public class AcadToolbars : AcadCollection<AcadToolbar>
    {
        public AcadToolbar Add(string toolbarName)
        {
            return Insert(Count, new AcadToolbar(toolbarName));
        }
    }

    public class AcadToolbar : AcadCollection<AcadToolbarItem>
    {
        internal AcadToolbar(string name)
        {
            Name = name;
        }

        public string Name { get; }
        public bool Visible { get; set; }

        /// <summary>
        /// Does nothing here; AutoCAD docks the toolbar on that side.
        /// </summary>
        public void Dock(AcToolbarDockStatus side)
        {
        }

        /// <summary>
        /// helpString and macro are dropped, keeping only the name; AutoCAD shows the help string
        /// and runs the macro from the button.
        /// </summary>
        public AcadToolbarItem AddToolbarButton(object index, string name, string helpString, string macro)
        {
            return Insert(index, new AcadToolbarItem { Name = name });
        }
    }

    public class AcadToolbarItem
    {
        public string Name { get; internal set; }

        public void SetBitmaps(string smallIconName, string largeIconName)
        {
        }
    }
}
