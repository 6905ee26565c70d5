// Stands in for AutoCAD's Autodesk.AutoCAD.DatabaseServices. It reads no DWG: a drawing file is
// text, one item a line (see the README), and a Database holds its text styles and the entities of
// its model space.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using Autodesk.AutoCAD.ApplicationServices;
using Autodesk.AutoCAD.Geometry;
using Autodesk.AutoCAD.Interop.Common;

namespace Autodesk.AutoCAD.DatabaseServices
{
    public static class HostApplicationServices
    {
        public static Database WorkingDatabase
        {
            get { return Application.DocumentManager.Active?.Database; }
        }
    }

    public enum OpenMode
    {
        /// <summary>
        /// Only ForRead exists in this stub; AutoCAD's OpenMode also has ForWrite and ForNotify.
        /// </summary>
        ForRead = 0
    }

    public struct ObjectId
    {
        internal ObjectId(DBObject target)
        {
            Target = target;
        }

        internal DBObject Target { get; }
    }

    public class DBObject
    {
    }

    public class Database
    {
        internal readonly List<Entity> Entities = new List<Entity>();
        internal readonly List<AcadTextStyle> TextStyles = new List<AcadTextStyle>();

        private Database()
        {
            BlockTableId = new ObjectId(new BlockTable(new BlockTableRecord(this)));
        }

        public ObjectId BlockTableId { get; }
        public TransactionManager TransactionManager { get; } = new TransactionManager();

        internal static Database Read(string fileName)
        {
            var db = new Database();
            foreach (string line in File.ReadAllLines(fileName))
            {
                string[] f = line.Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
                if (f.Length == 0)
                    continue;
                if (f[0] == "TextStyle")
                {
                    db.TextStyles.Add(new AcadTextStyle { Name = f[1], BigFontFile = f.Length > 2 ? f[2] : "" });
                    continue;
                }
                double[] n = f.Skip(1).Select(s => double.Parse(s, CultureInfo.InvariantCulture)).ToArray();
                var p1 = new Point3d(n[0], n[1], 0);
                var p2 = new Point3d(n[2], n[3], 0);
                switch (f[0])
                {
                    case "Line": db.Entities.Add(new Line(p1, p2)); break;
                    case "Leader": db.Entities.Add(new Leader(p1, p2)); break;
                    case "Polyline":
                    case "Circle": db.Entities.Add(new Curve(f[0], p1, p2)); break;
                    case "BlockReference": db.Entities.Add(new BlockReference(p1, p2)); break;
                    case "Text": db.Entities.Add(new Entity(f[0], p1, p2)); break;
                    default: throw new FormatException("Unknown drawing item: " + line);
                }
            }
            return db;
        }
    }

    public class TransactionManager
    {
        public Transaction StartTransaction()
        {
            return new Transaction();
        }
    }

    public class Transaction
    {
        public DBObject GetObject(ObjectId id, OpenMode mode)
        {
            // The mode is ignored, and the same object comes back on each call, while AutoCAD
            // opens it in that mode and refuses changes to an object opened for read.
            return id.Target;
        }

        /// <summary>
        /// Empty in this stub, unlike AutoCAD, which commits the transaction's changes to the
        /// database.
        /// </summary>
        public void Commit()
        {
        }
    }

    public class BlockTable : DBObject
    {
        private readonly BlockTableRecord modelSpace;

        internal BlockTable(BlockTableRecord modelSpace)
        {
            this.modelSpace = modelSpace;
        }

        public ObjectId this[string name]
        {
            get
            {
                // Only model space is known here, and any other name throws KeyNotFoundException;
                // AutoCAD's block table also holds paper space and block definitions.
                if (name != BlockTableRecord.ModelSpace)
                    throw new KeyNotFoundException(name);
                return new ObjectId(modelSpace);
            }
        }
    }

    public class BlockTableRecord : DBObject, IEnumerable<ObjectId>
    {
        public const string ModelSpace = "*Model_Space";

        private readonly Database database;

        internal BlockTableRecord(Database database)
        {
            this.database = database;
        }

        public IEnumerator<ObjectId> GetEnumerator()
        {
            return database.Entities.Select(e => new ObjectId(e)).GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }

    public struct Extents3d
    {
        public Extents3d(Point3d min, Point3d max)
        {
            MinPoint = min;
            MaxPoint = max;
        }

        public Point3d MinPoint { get; }
        public Point3d MaxPoint { get; }
    }

    // An entity is also its own AcadEntity, as the same object is seen through the COM interface.
    public class Entity : DBObject, AcadEntity
    {
        private readonly string kind;

        internal Entity(string kind, Point3d p1, Point3d p2)
        {
            this.kind = kind;
            GeometricExtents = new Extents3d(
                new Point3d(Math.Min(p1.X, p2.X), Math.Min(p1.Y, p2.Y), 0),
                new Point3d(Math.Max(p1.X, p2.X), Math.Max(p1.Y, p2.Y), 0));
        }

        public Extents3d GeometricExtents { get; }

        // The entity's line in a drawing file.
        internal virtual string Format()
        {
            return string.Join(" ", kind, Number(GeometricExtents.MinPoint.X), Number(GeometricExtents.MinPoint.Y),
                Number(GeometricExtents.MaxPoint.X), Number(GeometricExtents.MaxPoint.Y));
        }

        internal static string Number(double value)
        {
            return value.ToString("R", CultureInfo.InvariantCulture);
        }
    }

    public class Curve : Entity
    {
        internal Curve(string kind, Point3d p1, Point3d p2) : base(kind, p1, p2)
        {
        }
    }

    public class Line : Curve
    {
        internal Line(Point3d start, Point3d end) : base("Line", start, end)
        {
            StartPoint = start;
            EndPoint = end;
        }

        public Point3d StartPoint { get; }
        public Point3d EndPoint { get; }

        internal override string Format()
        {
            return string.Join(" ", "Line", Number(StartPoint.X), Number(StartPoint.Y), Number(EndPoint.X), Number(EndPoint.Y));
        }
    }

    public class Leader : Curve
    {
        internal Leader(Point3d p1, Point3d p2) : base("Leader", p1, p2)
        {
        }
    }

    public class BlockReference : Entity, AcadBlockReference
    {
        internal BlockReference(Point3d p1, Point3d p2) : base("BlockReference", p1, p2)
        {
        }
    }
}
