// Stand-in for Tekla Structures: the model, its objects, selectors and work plane. Not the real
// Open API; see Store.cs for the model file. Coordinates are millimetres. A part's coordinate
// system has its origin at the start point, X toward the end point, and Y up (the section's
// height); for a vertical member Y is global X. Position places the section on that system:
// Plane LEFT/RIGHT moves it by half its width along Z, Depth FRONT/BEHIND by half its height
// along Y, Rotation TOP (offset 0) keeps the height along Y and each step turns it 90 degrees.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using Newtonsoft.Json;
using Tekla.Structures.Geometry3d;
using Tekla.Structures.StandIn;

namespace Tekla.Structures.Model
{
    /// <summary>
    /// Carries only the model name in this stub; the Open API's ModelInfo also gives the model's
    /// path and other details.
    /// </summary>
    public class ModelInfo
    {
        public string ModelName { get; set; } = "";
    }

    public class Model
    {
        public bool GetConnectionStatus() { return Store.Current != null; }
        public ModelInfo GetInfo() { return new ModelInfo { ModelName = Store.Current?.ModelName ?? "" }; }
        public ModelObjectSelector GetModelObjectSelector() { return new ModelObjectSelector(); }
        public WorkPlaneHandler GetWorkPlaneHandler() { return new WorkPlaneHandler(); }
        /// <summary>Writes the model to its file.</summary>
        public bool CommitChanges() { var s = Store.Current; return s != null && s.Save(); }
    }

    public class ModelObjectSelector
    {
        public ModelObjectEnumerator GetAllObjects() { return new ModelObjectEnumerator(Store.Open().Objects); }
        public ModelObjectEnumerator GetAllObjectsWithType(ModelObject.ModelObjectEnum Enum)
        {
            var types = new Dictionary<ModelObject.ModelObjectEnum, Type>
            {
                { ModelObject.ModelObjectEnum.BEAM, typeof(Beam) }, { ModelObject.ModelObjectEnum.POLYBEAM, typeof(PolyBeam) },
                { ModelObject.ModelObjectEnum.CONTOURPLATE, typeof(ContourPlate) }, { ModelObject.ModelObjectEnum.GRID, typeof(Grid) },
                { ModelObject.ModelObjectEnum.RADIALGRID, typeof(RadialGrid) }, { ModelObject.ModelObjectEnum.ASSEMBLY, typeof(Assembly) },
                { ModelObject.ModelObjectEnum.BOOLEANPART, typeof(BooleanPart) }
            };
            return new ModelObjectEnumerator(Store.Open().Objects.Where(o => o.GetType() == types[Enum]));
        }
        public ModelObjectEnumerator GetAllObjectsWithType(Type[] TypeFilter)
        {
            return new ModelObjectEnumerator(Store.Open().Objects.Where(o => TypeFilter.Any(t => t.IsInstanceOfType(o))));
        }
    }

    /// <summary>Walks copies of the stored objects. Current before the first MoveNext is the first object.</summary>
    public class ModelObjectEnumerator
    {
        private readonly List<ModelObject> items;
        private int at = -1;
        internal ModelObjectEnumerator(IEnumerable<ModelObject> objects) { items = objects.Select(Store.Copy).ToList(); }
        public bool MoveNext() { if (at < items.Count) at++; return at < items.Count; }
        public ModelObject Current { get { return items.Count == 0 || at >= items.Count ? null : items[Math.Max(at, 0)]; } }
        public int GetSize() { return items.Count; }
        public void Reset() { at = -1; }
    }

    public abstract class ModelObject
    {
        public enum ModelObjectEnum { UNKNOWN = 0, BEAM = 1, POLYBEAM = 2, CONTOURPLATE = 3, BOOLEANPART = 4, ASSEMBLY = 5, GRID = 6, RADIALGRID = 7 }
        public Identifier Identifier { get; set; } = new Identifier();
        public virtual CoordinateSystem GetCoordinateSystem() { return new CoordinateSystem(); }
        public virtual bool Insert() { var s = Store.Current; return s != null && s.Insert(this); }
        public virtual bool Modify() { var s = Store.Current; return s != null && s.Modify(this); }

        internal static double[] V(Point p) { return new[] { p.X, p.Y, p.Z }; }
        internal static double[] Sub(double[] a, double[] b) { return new[] { a[0] - b[0], a[1] - b[1], a[2] - b[2] }; }
        internal static double[] Cross(double[] u, double[] v) { return new[] { u[1] * v[2] - u[2] * v[1], u[2] * v[0] - u[0] * v[2], u[0] * v[1] - u[1] * v[0] }; }
        internal static double[] Unit(double[] v) { double l = Math.Sqrt(v.Sum(x => x * x)); return l == 0 ? v : v.Select(x => x / l).ToArray(); }

        /// <summary>The system of a member from a to b: X along it, Y up (global X for a vertical member).</summary>
        internal static CoordinateSystem MemberSystem(Point a, Point b)
        {
            double[] x = Unit(Sub(V(b), V(a)));
            double[] y = Math.Abs(x[0]) < 1e-9 && Math.Abs(x[1]) < 1e-9 ? new double[] { 1, 0, 0 } : Unit(Cross(Cross(x, new double[] { 0, 0, 1 }), x));
            return new CoordinateSystem { Origin = new Point(a), AxisX = new Point(x[0], x[1], x[2]), AxisY = new Point(y[0], y[1], y[2]) };
        }
    }

    public class NumberingSeries
    {
        public string Prefix { get; set; } = "";
        public int StartNumber { get; set; } = 1;
    }

    public abstract class Part : ModelObject
    {
        public enum CastUnitTypeEnum { CAST_UNIT_TYPE_CAST_IN_SITU = 0, CAST_IN_PLACE = 1, PRECAST = 2 }
        public string Name { get; set; } = "";
        public Profile Profile { get; set; } = new Profile();
        public Material Material { get; set; } = new Material();
        public Position Position { get; set; } = new Position();
        public string Class { get; set; } = "";
        public string Finish { get; set; } = "";
        public CastUnitTypeEnum CastUnitType { get; set; }
        public NumberingSeries PartNumber { get; set; } = new NumberingSeries();
        public Dictionary<string, string> UserProperties { get; set; } = new Dictionary<string, string>();

        /// <summary>Stores the property on the part in the model; false when the part was never inserted.</summary>
        public bool SetUserProperty(string Name, string Value)
        {
            UserProperties[Name] = Value;
            var s = Store.Current;
            var stored = s?.Objects.OfType<Part>().FirstOrDefault(p => p.Identifier.GUID == Identifier.GUID && Identifier.GUID != Guid.Empty);
            if (stored == null) return false;
            stored.UserProperties[Name] = Value;
            return true;
        }

        public override bool Insert() { return !string.IsNullOrEmpty(Profile?.ProfileString) && Geometry().Count > 0 && base.Insert(); }

        /// <summary>The corners of the part's solid in global coordinates.</summary>
        protected abstract List<double[]> Geometry();

        /// <summary>The box of the part's solid in the current work plane.</summary>
        public Solid GetSolid()
        {
            var plane = Store.Current?.WorkPlane ?? new TransformationPlane();
            var local = Geometry().Select(plane.ToLocal).ToList();
            if (local.Count == 0) return new Solid();
            return new Solid
            {
                MinimumPoint = new Point(local.Min(p => p[0]), local.Min(p => p[1]), local.Min(p => p[2])),
                MaximumPoint = new Point(local.Max(p => p[0]), local.Max(p => p[1]), local.Max(p => p[2]))
            };
        }

        /// <summary>The eight corners of a member's solid from a to b, with end offsets along it.</summary>
        internal List<double[]> MemberCorners(Point a, Point b, double startDx, double endDx)
        {
            var cs = MemberSystem(a, b);
            double length = Math.Sqrt(Sub(V(b), V(a)).Sum(x => x * x));
            if (length < 1e-9) return new List<double[]>();
            double[] hb = Store.Section(Profile?.ProfileString);
            double h = hb[0], w = hb[1];
            double yc = (Position.Depth == Position.DepthEnum.FRONT ? -h / 2 : Position.Depth == Position.DepthEnum.BEHIND ? h / 2 : 0) + Position.DepthOffset;
            double zc = (Position.Plane == Position.PlaneEnum.LEFT ? w / 2 : Position.Plane == Position.PlaneEnum.RIGHT ? -w / 2 : 0) + Position.PlaneOffset;
            double turn = ((int)Position.Rotation * 90 - 90 + Position.RotationOffset) * Math.PI / 180;
            var plane = new TransformationPlane(cs);
            var corners = new List<double[]>();
            foreach (double x in new[] { startDx, length + endDx })
                foreach (double dy in new[] { -h / 2, h / 2 })
                    foreach (double dz in new[] { -w / 2, w / 2 })
                        corners.Add(plane.ToGlobal(new[] { x, yc + dy * Math.Cos(turn) - dz * Math.Sin(turn), zc + dy * Math.Sin(turn) + dz * Math.Cos(turn) }));
            return corners;
        }
    }

    public class Beam : Part
    {
        public enum BeamTypeEnum { BEAM = 0, PANEL = 1, STRIP_FOOTING = 2, PAD_FOOTING = 3, COLUMN = 4 }
        [JsonProperty] public BeamTypeEnum Type { get; private set; }
        public Point StartPoint { get; set; } = new Point();
        public Point EndPoint { get; set; } = new Point();
        public Offset StartPointOffset { get; set; } = new Offset();
        public Offset EndPointOffset { get; set; } = new Offset();
        public Beam() { }
        public Beam(BeamTypeEnum beamType) { Type = beamType; }
        public override CoordinateSystem GetCoordinateSystem() { return MemberSystem(StartPoint, EndPoint); }
        protected override List<double[]> Geometry() { return MemberCorners(StartPoint, EndPoint, StartPointOffset.Dx, EndPointOffset.Dx); }
    }

    public class PolyBeam : Part
    {
        public enum PolyBeamTypeEnum { BEAM = 0, PANEL = 1 }
        [JsonProperty] public PolyBeamTypeEnum Type { get; private set; }
        public Contour Contour { get; set; } = new Contour();
        public PolyBeam() { }
        public PolyBeam(PolyBeamTypeEnum polyBeamType) { Type = polyBeamType; }
        private List<Point> Points { get { return Contour.ContourPoints.Cast<Point>().ToList(); } }
        public override CoordinateSystem GetCoordinateSystem() { var p = Points; return p.Count < 2 ? new CoordinateSystem() : MemberSystem(p[0], p[1]); }
        protected override List<double[]> Geometry()
        {
            var p = Points;
            return Enumerable.Range(0, Math.Max(0, p.Count - 1)).SelectMany(i => MemberCorners(p[i], p[i + 1], 0, 0)).ToList();
        }
    }

    public class ContourPlate : Part
    {
        public enum ContourPlateTypeEnum { UNKNOWN = 0, PLATE = 1, SLAB = 2, FLOOR = 3, WALL = 4, PANEL = 5 }
        [JsonProperty] public ContourPlateTypeEnum Type { get; private set; }
        public Contour Contour { get; set; } = new Contour();
        public ContourPlate() { }
        public ContourPlate(ContourPlateTypeEnum plateType) { Type = plateType; }

        /// <summary>Unit normal of the contour (Newell's method).</summary>
        private double[] Normal(List<double[]> p)
        {
            var n = new double[3];
            for (int i = 0; i < p.Count; i++)
            {
                double[] a = p[i], b = p[(i + 1) % p.Count];
                n[0] += (a[1] - b[1]) * (a[2] + b[2]); n[1] += (a[2] - b[2]) * (a[0] + b[0]); n[2] += (a[0] - b[0]) * (a[1] + b[1]);
            }
            return Unit(n);
        }
        public override CoordinateSystem GetCoordinateSystem()
        {
            var p = Contour.ContourPoints.Cast<Point>().Select(V).ToList();
            if (p.Count < 3) return new CoordinateSystem();
            double[] x = Unit(Sub(p[1], p[0])), y = Cross(Normal(p), x);
            return new CoordinateSystem { Origin = new Point(p[0][0], p[0][1], p[0][2]), AxisX = new Point(x[0], x[1], x[2]), AxisY = new Point(y[0], y[1], y[2]) };
        }
        /// <summary>The contour moved by the plate's thickness (the profile's first number) along its normal, as Depth places it.</summary>
        protected override List<double[]> Geometry()
        {
            var p = Contour.ContourPoints.Cast<Point>().Select(V).ToList();
            if (p.Count < 3) return new List<double[]>();
            double t = Store.Section(Profile?.ProfileString)[0];
            double[] n = Normal(p);
            double c = (Position.Depth == Position.DepthEnum.FRONT ? t / 2 : Position.Depth == Position.DepthEnum.BEHIND ? -t / 2 : 0) + Position.DepthOffset;
            return p.SelectMany(q => new[] { -t / 2, t / 2 }.Select(d => new[] { q[0] + n[0] * (c + d), q[1] + n[1] * (c + d), q[2] + n[2] * (c + d) })).ToList();
        }
    }

    public class Contour
    {
        [JsonIgnore] public ArrayList ContourPoints { get; set; } = new ArrayList();
        [JsonProperty("ContourPoints")]
        private List<ContourPoint> Points
        {
            get { return ContourPoints.Cast<Point>().Select(p => p as ContourPoint ?? new ContourPoint(p, new Chamfer())).ToList(); }
            set { ContourPoints = new ArrayList(value); }
        }
        public void AddContourPoint(ContourPoint Point) { ContourPoints.Add(Point); }
    }

    /// <summary>
    /// Empty in this stub, so contour corners carry no chamfer data; the Open API's Chamfer holds a
    /// chamfer type and its sizes.
    /// </summary>
    public class Chamfer { }

    public class ContourPoint : Point
    {
        public Chamfer Chamfer { get; set; } = new Chamfer();
        public ContourPoint() { }
        public ContourPoint(Point Point, Chamfer Chamfer) : base(Point) { this.Chamfer = Chamfer ?? new Chamfer(); }
    }

    public class Position
    {
        public enum DepthEnum { MIDDLE = 0, FRONT = 1, BEHIND = 2 }
        public enum PlaneEnum { MIDDLE = 0, LEFT = 1, RIGHT = 2 }
        public enum RotationEnum { FRONT = 0, TOP = 1, BACK = 2, BELOW = 3 }
        public DepthEnum Depth { get; set; }
        public PlaneEnum Plane { get; set; }
        public RotationEnum Rotation { get; set; } = RotationEnum.TOP;
        public double DepthOffset { get; set; }
        public double PlaneOffset { get; set; }
        public double RotationOffset { get; set; }
    }

    public class Offset
    {
        public double Dx { get; set; }
        public double Dy { get; set; }
        public double Dz { get; set; }
    }

    public class Profile
    {
        public string ProfileString { get; set; }
    }

    public class Material
    {
        public string MaterialString { get; set; } = "";
    }

    public class Grid : ModelObject
    {
        public string Name { get; set; } = "";
        public Point Origin { get; set; } = new Point();
        public string CoordinateX { get; set; } = "";
        public string CoordinateY { get; set; } = "";
        public string CoordinateZ { get; set; } = "";
        public string LabelX { get; set; } = "";
        public string LabelY { get; set; } = "";
        public string LabelZ { get; set; } = "";
    }

    public class RadialGrid : ModelObject
    {
        public string Name { get; set; } = "";
        public Point Origin { get; set; } = new Point();
        public string RadialCoordinates { get; set; } = "";
        public string AngularCoordinates { get; set; } = "";
        public string CoordinateZ { get; set; } = "";
        public string RadialLabels { get; set; } = "";
        public string AngularLabels { get; set; } = "";
        public string LabelZ { get; set; } = "";
    }

    /// <summary>
    /// These three are empty in this stub, unlike the Open API, where an assembly, for example,
    /// gives its main part and secondary parts.
    /// </summary>
    public class Assembly : ModelObject { }
    public class BooleanPart : ModelObject { }
    public class Boolean { }

    public class Solid
    {
        public Point MinimumPoint { get; set; } = new Point();
        public Point MaximumPoint { get; set; } = new Point();
    }

    /// <summary>A coordinate system that positions are given in.</summary>
    public class TransformationPlane
    {
        private readonly double[] o = { 0, 0, 0 }, x = { 1, 0, 0 }, y = { 0, 1, 0 }, z = { 0, 0, 1 };
        public TransformationPlane() { }
        public TransformationPlane(CoordinateSystem CoordinateSystem)
        {
            o = ModelObject.V(CoordinateSystem.Origin);
            x = ModelObject.Unit(ModelObject.V(CoordinateSystem.AxisX));
            double[] ay = ModelObject.V(CoordinateSystem.AxisY);
            z = ModelObject.Unit(ModelObject.Cross(x, ay));
            y = ModelObject.Cross(z, x);
        }
        internal double[] ToLocal(double[] g)
        {
            double[] d = ModelObject.Sub(g, o);
            return new[] { d[0] * x[0] + d[1] * x[1] + d[2] * x[2], d[0] * y[0] + d[1] * y[1] + d[2] * y[2], d[0] * z[0] + d[1] * z[1] + d[2] * z[2] };
        }
        internal double[] ToGlobal(double[] l)
        {
            return Enumerable.Range(0, 3).Select(i => o[i] + l[0] * x[i] + l[1] * y[i] + l[2] * z[i]).ToArray();
        }
    }

    public class WorkPlaneHandler
    {
        public TransformationPlane GetCurrentTransformationPlane() { return Store.Open().WorkPlane; }
        public bool SetCurrentTransformationPlane(TransformationPlane TransformationPlane) { Store.Open().WorkPlane = TransformationPlane ?? new TransformationPlane(); return true; }
    }

    public class Polygon
    {
        [JsonIgnore] public ArrayList Points { get; set; } = new ArrayList();
        [JsonProperty("Points")]
        private List<Point> PointList { get { return Points.Cast<Point>().ToList(); } set { Points = new ArrayList(value); } }
    }

    /// <summary>One input of a component: a model object, a polygon or positions.</summary>
    public class ComponentInputItem
    {
        public string Kind { get; set; } = "";
        public Guid Object { get; set; }
        public List<Point> Points { get; set; } = new List<Point>();
    }

    public class ComponentInput
    {
        public List<ComponentInputItem> Items { get; set; } = new List<ComponentInputItem>();
        public bool AddInputObject(ModelObject Object) { Items.Add(new ComponentInputItem { Kind = "Object", Object = Object.Identifier.GUID }); return true; }
        public bool AddInputPolygon(Polygon Polygon) { Items.Add(new ComponentInputItem { Kind = "Polygon", Points = Polygon.Points.Cast<Point>().ToList() }); return true; }
        public bool AddOneInputPosition(Point Point) { Items.Add(new ComponentInputItem { Kind = "Position", Points = { Point } }); return true; }
        public bool AddTwoInputPositions(Point Point1, Point Point2) { Items.Add(new ComponentInputItem { Kind = "Positions", Points = { Point1, Point2 } }); return true; }
    }

    /// <summary>A component (a macro by its number); each Insert stores a new instance with the inputs in global coordinates.</summary>
    public class Component
    {
        public int Number { get; set; }
        public string AttributesFile { get; set; } = "";
        public Dictionary<string, object> Attributes { get; set; } = new Dictionary<string, object>();
        public List<ComponentInputItem> Inputs { get; set; } = new List<ComponentInputItem>();
        [JsonIgnore] private ComponentInput input = new ComponentInput();

        /// <summary>
        /// Only records the file name and always returns true without reading any file, unlike the
        /// Open API, which loads the attributes from the named file and returns false when it
        /// cannot.
        /// </summary>
        public bool LoadAttributesFromFile(string Filename) { AttributesFile = Filename; return true; }
        public void SetAttribute(string AttrName, string Value) { Attributes[AttrName] = Value; }
        public void SetAttribute(string AttrName, int Value) { Attributes[AttrName] = Value; }
        public void SetAttribute(string AttrName, double Value) { Attributes[AttrName] = Value; }
        public bool SetComponentInput(ComponentInput Input) { input = Input ?? new ComponentInput(); return true; }

        /// <summary>
        /// Stores only a record of the number, attributes and inputs, and creates no parts, unlike
        /// Tekla Structures, where inserting a component runs it and it makes its own model
        /// objects.
        /// </summary>
        public bool Insert()
        {
            var s = Store.Current;
            if (s == null || Number == 0 || !input.Items.Any(i => i.Kind == "Object" && s.Objects.Any(o => o.Identifier.GUID == i.Object))) return false;
            var plane = s.WorkPlane;
            s.Components.Add(new Component
            {
                Number = Number, AttributesFile = AttributesFile, Attributes = new Dictionary<string, object>(Attributes),
                Inputs = input.Items.Select(i => new ComponentInputItem
                {
                    Kind = i.Kind, Object = i.Object,
                    Points = i.Points.Select(p => { var g = plane.ToGlobal(ModelObject.V(p)); return new Point(g[0], g[1], g[2]); }).ToList()
                }).ToList()
            });
            return true;
        }
    }
}

namespace Tekla.Structures.Model.UI
{
    public class ModelObjectSelector
    {
        /// <summary>The objects selected in the model (the file's "Selected" list).</summary>
        public ModelObjectEnumerator GetSelectedObjects()
        {
            var s = Store.Open();
            return new ModelObjectEnumerator(s.Objects.Where(o => s.Selected.Contains(o.Identifier.GUID)));
        }
    }

    public class View { }

    public class ModelViewEnumerator
    {
        /// <summary>
        /// Never yields a view in this stub, unlike the Open API, which walks the views open in the
        /// model.
        /// </summary>
        public bool MoveNext() { return false; }
        public View Current { get { return null; } }
    }

    /// <summary>The stand-in has no views: none is visible and redrawing does nothing.</summary>
    public static class ViewHandler
    {
        public static ModelViewEnumerator GetVisibleViews() { return new ModelViewEnumerator(); }
        /// <summary>
        /// Redraws nothing and always returns true, unlike the Open API, which redraws the given
        /// view.
        /// </summary>
        public static bool RedrawView(View View) { return true; }
    }
}
