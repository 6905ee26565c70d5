// Stands in for AutoCAD's Autodesk.AutoCAD.Geometry: points and the global tolerance.
namespace Autodesk.AutoCAD.Geometry
{
    public struct Point3d
    {
        public Point3d(double x, double y, double z)
        {
            X = x;
            Y = y;
            Z = z;
        }

        public double X { get; }
        public double Y { get; }
        public double Z { get; }

        // 0 is X, 1 is Y, 2 is Z.
        public double Coordinate(int index)
        {
            return index == 0 ? X : index == 1 ? Y : Z;
        }
    }

    public class Tolerance
    {
        public static Tolerance Global { get; } = new Tolerance();

        public double EqualPoint
        {
            get { return 1e-10; }
        }
    }
}
