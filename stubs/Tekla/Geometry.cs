// Stand-in for Tekla Structures: the geometry and the namespaces imported without use. Not the
// real Open API.
using System;

namespace Tekla.Structures.Geometry3d
{
    public class Point
    {
        public double X { get; set; }
        public double Y { get; set; }
        public double Z { get; set; }
        public Point() { }
        public Point(double X, double Y, double Z) { this.X = X; this.Y = Y; this.Z = Z; }
        public Point(Point Point) : this(Point.X, Point.Y, Point.Z) { }
    }

    /// <summary>An origin and two axis directions in global coordinates; the third axis is AxisX × AxisY.</summary>
    public class CoordinateSystem
    {
        public Point Origin { get; set; } = new Point();
        public Point AxisX { get; set; } = new Point(1, 0, 0);
        public Point AxisY { get; set; } = new Point(0, 1, 0);
    }
}

namespace Tekla.Structures
{
    public class Identifier
    {
        public int ID { get; set; }
        public Guid GUID { get; set; }
    }
}

namespace Tekla.Structures.Solid
{
    /// <summary>Placeholder: the project imports this namespace and uses nothing from it.</summary>
    public class Placeholder { }
}

namespace Tekla.Structures.Datatype
{
    /// <summary>Placeholder: the project imports this namespace and uses nothing from it.</summary>
    public class Placeholder { }
}

namespace Tekla.Structures.Dialog
{
    /// <summary>Placeholder: the project imports this namespace and uses nothing from it.</summary>
    public class Placeholder { }
}
