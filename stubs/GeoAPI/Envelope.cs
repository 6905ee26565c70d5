// Stand-in for the envelope types of GeoAPI and NetTopologySuite 1.x, which aren't served here:
// only the members that the frame finder calls, handing the geometry to NetTopologySuite 2.x's Envelope.
using Nts = NetTopologySuite.Geometries;
using GisSharpBlog.NetTopologySuite.Geometries;

namespace GeoAPI.Geometries
{
    public interface IEnvelope
    {
        double MinX { get; }
        double MaxX { get; }
        double MinY { get; }
        double MaxY { get; }
        bool IsNull { get; }
        double Area { get; }
        Coordinate Centre { get; }
        IEnvelope Intersection(IEnvelope env);
        IEnvelope Union(IEnvelope env);
        bool Contains(IEnvelope env);
        bool Contains(Coordinate p);
    }
}

namespace GisSharpBlog.NetTopologySuite.Geometries
{
    using GeoAPI.Geometries;

    public class Coordinate
    {
        internal readonly Nts.Coordinate Inner;

        public Coordinate(double x, double y)
        {
            Inner = new Nts.Coordinate(x, y);
        }

        internal Coordinate(Nts.Coordinate inner)
        {
            Inner = inner;
        }
    }

    public class Envelope : IEnvelope
    {
        private readonly Nts.Envelope inner;

        public Envelope(Coordinate p1, Coordinate p2)
        {
            inner = new Nts.Envelope(p1.Inner, p2.Inner);
        }

        private Envelope(Nts.Envelope inner)
        {
            this.inner = inner;
        }

        public double MinX { get { return inner.MinX; } }
        public double MaxX { get { return inner.MaxX; } }
        public double MinY { get { return inner.MinY; } }
        public double MaxY { get { return inner.MaxY; } }
        public bool IsNull { get { return inner.IsNull; } }
        public double Area { get { return inner.Area; } }
        public Coordinate Centre { get { return new Coordinate(inner.Centre); } }

        public IEnvelope Intersection(IEnvelope env)
        {
            // The argument is cast to this stub's Envelope, so another IEnvelope implementation
            // throws InvalidCastException, whereas NetTopologySuite 1.x reads its bounds through
            // the interface.
            return new Envelope(inner.Intersection(((Envelope)env).inner));
        }

        public IEnvelope Union(IEnvelope env)
        {
            Nts.Envelope union = inner.Copy();
            union.ExpandToInclude(((Envelope)env).inner);
            return new Envelope(union);
        }

        public bool Contains(IEnvelope env)
        {
            return inner.Contains(((Envelope)env).inner);
        }

        public bool Contains(Coordinate p)
        {
            return inner.Contains(p.Inner);
        }

        public double Distance(Envelope env)
        {
            return inner.Distance(env.inner);
        }
    }
}
