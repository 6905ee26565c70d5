// Stands in for AutoCAD's Autodesk.AutoCAD.ApplicationServices: the application, its documents and
// its dialogs. Documents are read from the text drawing files described in the README.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using Autodesk.AutoCAD.DatabaseServices;
using Autodesk.AutoCAD.Interop;

namespace Autodesk.AutoCAD.ApplicationServices
{
    public static class Application
    {
        public static AcadApplication AcadApplication { get; } = new AcadApplication();
        public static DocumentCollection DocumentManager { get; } = new DocumentCollection();

        public static DialogResult ShowModalDialog(Form formToShow)
        {
            return formToShow.ShowDialog();
        }

        // Raised by Quit; the host ends its prompt once the running command returns.
        public static event EventHandler BeginQuit;

        // AutoCAD asks to save each drawing with unsaved changes, then ends; the stand-in's drawings
        // hold no changes, so it only tells the host to end.
        public static void Quit()
        {
            BeginQuit?.Invoke(null, EventArgs.Empty);
        }

        // The host's console stands for AutoCAD's alert box.
        public static void ShowAlertDialog(string message)
        {
            Console.WriteLine(message);
        }
    }

    public class DocumentCollection
    {
        private readonly List<Document> documents = new List<Document>();

        internal Document Active { get; private set; }

        // Reads the drawing and makes it the active document.
        public Document Open(string fileName, bool forReadOnly)
        {
            var doc = new Document(fileName, Database.Read(fileName));
            documents.Add(doc);
            Active = doc;
            return doc;
        }

        internal void Close(Document doc)
        {
            documents.Remove(doc);
            Active = documents.LastOrDefault();
        }
    }

    public class Document
    {
        internal Document(string fileName, Database database)
        {
            Database = database;
            AcadDocument = new AcadDocument(this, fileName);
        }

        internal Database Database { get; }
        public AcadDocument AcadDocument { get; }
    }
}
