// Stand-in for the CSi programs (ETABS, SAP2000, CSiBridge): not the real API. This source set is
// compiled four times, into ETABSv1, SAP2000v1, CSiBridge1 and CSiAPIv1, with only the members the
// project calls. A "running program" is a model held in memory, loaded from the JSON file named by
// ETABS_MODEL, SAP2000_MODEL or CSIBRIDGE_MODEL (chosen by the ProgID); File.Save writes it back.
//
// Model file schema (every part optional; names are the object names):
// {
//   "Units": 7,                                    present units, recorded only
//   "Materials":     { "C30": { "Type": 2, "Weight": 2400, "Mass": 244.7, "E": 25e9, "U": 0.2, "A": 1e-5, "G": 0,
//                               "Color": -1, "Notes": "", "GUID": "", "SymType": 0 } },
//                      Type: Steel 1, Concrete 2, NoDesign 3, Aluminum 4, ColdFormed 5, Rebar 6, Tendon 7, Masonry 8
//   "FrameSections": { "R30x50": { "Type": 8, "Material": "C30", "Values": { "T3": 500, "T2": 300 },
//                                  "Texts": {}, "Flags": {}, "Arrays": {}, "RebarType": 2, "Color": -1 } },
//                      Type: I 1, Channel 2, T 3, Angle 4, DblAngle 5, Box 6, Pipe 7, Rectangular 8, Circle 9,
//                      General 10, ... Trapezoidal 46; Values holds the dimensions by the Set/Get parameter names
//                      (T3, T2, Tf, Tw, T2b, Tfb, TwF, TwT, TwC, Dis, Thickness, Radius, LipDepth, C ...);
//                      RebarType: 1 column, 2 beam, -1 none; an SD section (13) holds "Shapes" by name, each a
//                      section with "ShapeType" and its dimensions in Values
//   "AreaSections":  { "S200": { "Kind": "Slab", "Type": 0, "ShellType": 1, "Material": "C30", "Thickness": 200,
//                                "Bending": 200, "MatAng": 0 } }     Kind: Shell, Slab, Wall or Deck
//   "Points":        { "1": { "X": 0, "Y": 0, "Z": 0, "GUID": "" } }
//   "Frames":        { "C1": { "Point1": "1", "Point2": "2", "Section": "R30x50", "Label": "C1", "Story": "Story1",
//                              "Angle": 0, "CardinalPoint": 10, "Offset1": [0,0,0], "Offset2": [0,0,0],
//                              "DesignOrientation": 1, "GUID": "" } }     DesignOrientation: Column 1, Beam 2, Brace 3
//   "Areas":         { "F1": { "Points": ["1","2","3","4"], "Section": "S200", "IsOpening": false, "Label": "F1",
//                              "Story": "Story1", "GUID": "" } }
//   "GridSystems":   { "G1": { "Type": "Cartesian", "X": 0, "Y": 0, "Z": 0, "RZ": 0,
//                              "Lines": [ { "Axis": "X", "ID": "A", "Ordinate": 0, "Visible": true, "BubbleLoc": "End" } ] } }
//                      Axis: X, Y, Z, R, T or General (General lines use X1, Y1, X2, Y2)
//   "BaseElevation": 0, "Stories": [ { "Name": "Story1", "Height": 3000 } ]
//   "Selected":      [ { "Type": 2, "Name": "C1" } ]          Type: Point 1, Frame 2, Area 5
//   "Bridges":       { "B1": { "LayoutLine": "L1", "SpanSections": ["S1"] } }
//   "Others":        { "PropLink": ["L1"], "PropTendon": [], "LinkObj": [], "TendonObj": [], "GroupDef": ["ALL"] }
// }
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using Newtonsoft.Json;

#if ETABS
namespace ETABSv1.StandIn
#elif SAP2000
namespace SAP2000v1.StandIn
#elif BRIDGE
namespace CSiBridge1.StandIn
#else
namespace CSiAPIv1.StandIn
#endif
{
    public class Material
    {
        public int Type = 1, Color = -1, SymType;
        public double Weight, Mass, E, U, A, G;
        public string Notes = "", GUID = "", Region = "", Standard = "", Grade = "";
    }

    public class FrameSection
    {
        public int Type, Color = -1, RebarType = -1;
        public string Material = "", FileName = "", Notes = "", GUID = "";
        public Dictionary<string, double> Values = new Dictionary<string, double>();
        public Dictionary<string, string> Texts = new Dictionary<string, string>();
        public Dictionary<string, bool> Flags = new Dictionary<string, bool>();
        public Dictionary<string, double[]> Arrays = new Dictionary<string, double[]>();
        /// <summary>The shapes of a section designer section, by shape name; ShapeType is in Values.</summary>
        public Dictionary<string, FrameSection> Shapes = new Dictionary<string, FrameSection>();
        public double V(string key) { double v; return Values.TryGetValue(key, out v) ? v : 0; }
        public string S(string key) { string v; return Texts.TryGetValue(key, out v) ? v : ""; }
        public bool B(string key) { bool v; return Flags.TryGetValue(key, out v) && v; }
        public double[] A(string key) { double[] v; return Arrays.TryGetValue(key, out v) ? v : new double[0]; }
    }

    public class AreaSection
    {
        public string Kind = "Shell", Material = "", Notes = "", GUID = "";
        public int Type, ShellType = 1, Color = -1;
        public double Thickness, Bending, MatAng;
        public Dictionary<string, double> Values = new Dictionary<string, double>();
        public double V(string key) { double v; return Values.TryGetValue(key, out v) ? v : 0; }
    }

    public class Point
    {
        public double X, Y, Z;
        public string GUID = "";
    }

    public class Frame
    {
        public string Point1 = "", Point2 = "", Section = "", Label = "", Story = "", GUID = "", CSys = "Global";
        public double Angle, Length1, Length2, RZ;
        public bool AutoOffset, Advanced, Mirror2, StiffTransform;
        public int CardinalPoint = 10, DesignOrientation, DesignProcedure;
        public double[] Offset1 = new double[3], Offset2 = new double[3];
        public double[] Modifiers = { 1, 1, 1, 1, 1, 1, 1, 1 };
        public List<string> Groups = new List<string>();
    }

    public class Area
    {
        public List<string> Points = new List<string>();
        public string Section = "", Label = "", Story = "", GUID = "", MaterialOverwrite = "", ThicknessPattern = "", OffsetPattern = "";
        public bool IsOpening, Advanced;
        public double Angle, ThicknessPatternSF = 1, OffsetPatternSF = 1;
        public int ThicknessType, OffsetType;
        public double[] Thickness = new double[0], Offsets = new double[0];
        public double[] Modifiers = { 1, 1, 1, 1, 1, 1, 1, 1, 1, 1 };
    }

    public class GridLine
    {
        public string Axis = "X", ID = "", LineType = "Primary", BubbleLoc = "End";
        public double Ordinate, X1, Y1, X2, Y2;
        public bool Visible = true;
        public int Color = -1;
    }

    public class GridSystem
    {
        public string Type = "Cartesian";
        public double X, Y, Z, RZ, RY, RX;
        public List<GridLine> Lines = new List<GridLine>();
    }

    public class Story
    {
        public string Name = "", SimilarTo = "";
        public double Height, SpliceHeight;
        public bool IsMaster = true, SpliceAbove;
        public int Color = -1;
    }

    public class Selection
    {
        public int Type;
        public string Name = "";
    }

    public class Bridge
    {
        public string LayoutLine = "";
        public List<string> SpanSections = new List<string>();
    }

    /// <summary>The whole state of one running program.</summary>
    public class ModelData
    {
        public int Units;
        public Dictionary<string, Material> Materials = new Dictionary<string, Material>();
        public Dictionary<string, FrameSection> FrameSections = new Dictionary<string, FrameSection>();
        public Dictionary<string, AreaSection> AreaSections = new Dictionary<string, AreaSection>();
        public Dictionary<string, Point> Points = new Dictionary<string, Point>();
        public Dictionary<string, Frame> Frames = new Dictionary<string, Frame>();
        public Dictionary<string, Area> Areas = new Dictionary<string, Area>();
        public Dictionary<string, GridSystem> GridSystems = new Dictionary<string, GridSystem>();
        public double BaseElevation;
        public List<Story> Stories = new List<Story>();
        public List<Selection> Selected = new List<Selection>();
        public Dictionary<string, Bridge> Bridges = new Dictionary<string, Bridge>();
        public Dictionary<string, List<string>> Others = new Dictionary<string, List<string>>();

        [JsonIgnore] public string FilePath;
        [JsonIgnore] public Dictionary<string, string> StagedTables = new Dictionary<string, string>();

        private static readonly Dictionary<string, ModelData> running = new Dictionary<string, ModelData>();

        /// <summary>The setting that names the model file of the program behind a ProgID.</summary>
        public static string SettingFor(string progId)
        {
            string id = (progId ?? "").ToUpperInvariant();
            if (id.Contains("ETABS")) return "ETABS_MODEL";
            if (id.Contains("SAP2000")) return "SAP2000_MODEL";
            if (id.Contains("CSIBRIDGE")) return "CSIBRIDGE_MODEL";
            throw new ArgumentException("Unknown ProgID: " + progId);
        }

        /// <summary>The running program: the model in the file its setting names. Throws when there is none.</summary>
        public static ModelData Attach(string progId)
        {
            string path = Environment.GetEnvironmentVariable(SettingFor(progId));
            if (string.IsNullOrEmpty(path) || !File.Exists(path))
                throw new InvalidOperationException("No running instance of " + progId + " (" + SettingFor(progId) + " names no model file).");
            path = Path.GetFullPath(path);
            lock (running)
            {
                ModelData model;
                if (!running.TryGetValue(path, out model))
                {
                    model = JsonConvert.DeserializeObject<ModelData>(File.ReadAllText(path)) ?? new ModelData();
                    model.FilePath = path;
                    running[path] = model;
                }
                return model;
            }
        }

        /// <summary>A new, empty program; it saves to the file its setting names, when there is one.</summary>
        public static ModelData Start(string progId)
        {
            string path = Environment.GetEnvironmentVariable(SettingFor(progId));
            var model = new ModelData { FilePath = string.IsNullOrEmpty(path) ? null : Path.GetFullPath(path) };
            if (model.FilePath != null) lock (running) running[model.FilePath] = model;
            return model;
        }

        public int Save(string fileName)
        {
            string path = string.IsNullOrEmpty(fileName) ? FilePath : Path.GetFullPath(fileName.Replace('\\', Path.DirectorySeparatorChar));
            if (string.IsNullOrEmpty(path) || !Directory.Exists(Path.GetDirectoryName(path))) return 1;
            try
            {
                File.WriteAllText(path, JsonConvert.SerializeObject(this, Formatting.Indented));
            }
            catch (Exception)
            {
                return 1;
            }
            if (string.IsNullOrEmpty(FilePath)) FilePath = path;
            return 0;
        }

        public void Clear()
        {
            var blank = new ModelData();
            foreach (var field in typeof(ModelData).GetFields().Where(f => !f.IsStatic && f.Name != "FilePath"))
                field.SetValue(this, field.GetValue(blank));
        }

        public static string NewGuid() { return Guid.NewGuid().ToString(); }

        /// <summary>The first name "prefix1", "prefix2"... that the dictionary lacks.</summary>
        public static string NextName<T>(Dictionary<string, T> items, string prefix)
        {
            int n = items.Count + 1;
            while (items.ContainsKey(prefix + n)) n++;
            return prefix + n;
        }

        /// <summary>The point at these coordinates, added when no point stands there yet.</summary>
        public string PointAt(double x, double y, double z)
        {
            foreach (var p in Points)
                if (Math.Abs(p.Value.X - x) < 1e-6 && Math.Abs(p.Value.Y - y) < 1e-6 && Math.Abs(p.Value.Z - z) < 1e-6)
                    return p.Key;
            string name = NextName(Points, "");
            Points[name] = new Point { X = x, Y = y, Z = z, GUID = NewGuid() };
            return name;
        }

        /// <summary>Story elevations, from the base up.</summary>
        public double[] StoryElevations()
        {
            double z = BaseElevation;
            return Stories.Select(s => z += s.Height).ToArray();
        }

        /// <summary>The story whose level is the lowest at or above z; "Base" at or below the base.</summary>
        public string StoryAt(double z)
        {
            double[] levels = StoryElevations();
            for (int i = 0; i < levels.Length; i++)
                if (z <= levels[i] + 1e-6 && z > BaseElevation + 1e-6) return Stories[i].Name;
            return z <= BaseElevation + 1e-6 || Stories.Count == 0 ? "Base" : Stories.Last().Name;
        }

        /// <summary>Column 1 (vertical), Beam 2 (level) or Brace 3, from the end points.</summary>
        public int FrameOrientation(Frame f)
        {
            Point a = Points[f.Point1], b = Points[f.Point2];
            double h = Math.Sqrt((b.X - a.X) * (b.X - a.X) + (b.Y - a.Y) * (b.Y - a.Y));
            if (h < 1e-6) return 1;
            return Math.Abs(b.Z - a.Z) < 1e-6 ? 2 : 3;
        }

        /// <summary>The frame's local axes as rows 1, 2 and 3 of direction cosines in global axes.</summary>
        public double[] LocalAxes(Frame f)
        {
            Point a = Points[f.Point1], b = Points[f.Point2];
            double[] e1 = Unit(new[] { b.X - a.X, b.Y - a.Y, b.Z - a.Z });
            double[] e2, e3;
            if (Math.Abs(e1[0]) < 1e-9 && Math.Abs(e1[1]) < 1e-9)
            {
                e2 = new double[] { 1, 0, 0 };
                e3 = Cross(e1, e2);
            }
            else
            {
                e3 = Unit(Cross(e1, new double[] { 0, 0, 1 }));
                e2 = Cross(e3, e1);
            }
            double c = Math.Cos(f.Angle * Math.PI / 180), s = Math.Sin(f.Angle * Math.PI / 180);
            double[] r2 = { c * e2[0] + s * e3[0], c * e2[1] + s * e3[1], c * e2[2] + s * e3[2] };
            double[] r3 = { c * e3[0] - s * e2[0], c * e3[1] - s * e2[1], c * e3[2] - s * e2[2] };
            return e1.Concat(r2).Concat(r3).ToArray();
        }

        private static double[] Cross(double[] u, double[] v)
        {
            return new[] { u[1] * v[2] - u[2] * v[1], u[2] * v[0] - u[0] * v[2], u[0] * v[1] - u[1] * v[0] };
        }

        private static double[] Unit(double[] v)
        {
            double l = Math.Sqrt(v.Sum(x => x * x));
            return l == 0 ? v : v.Select(x => x / l).ToArray();
        }
    }

    /// <summary>The database tables that the grid writers read as CSV, edit and apply: views of the
    /// model's grid systems in the stand-in's own columns.</summary>
    public static class Tables
    {
#if ETABS
        public const string Systems = "Grid Definitions - General", Lines = "Grid Definitions - Grid Lines";
        private static readonly string[] systemColumns = { "Name", "Type", "Ux", "Uy", "Rz" };
        private static readonly string[] lineColumns = { "Name", "Grid Line Type", "ID", "Ordinate", "Angle", "X1", "Y1", "X2", "Y2", "Bubble Location", "Visible" };
        private static readonly Dictionary<string, string> axisText = new Dictionary<string, string>
        { { "X", "X (Cartesian)" }, { "Y", "Y (Cartesian)" }, { "R", "R (Cylindrical)" }, { "T", "T (Cylindrical)" }, { "General", "General (Cartesian)" } };
#else
        public const string Systems = "Coordinate Systems", Lines = "Grid Lines";
        private static readonly string[] systemColumns = { "Name", "Type", "X", "Y", "Z", "AboutZ", "AboutY", "AboutX" };
        private static readonly string[] lineColumns = { "CoordSys", "AxisDir", "GridID", "XRYZCoord", "TAngle", "LineType", "LineColor", "Visible", "BubbleLoc", "AllVisible", "BubbleSize" };
        private static readonly Dictionary<string, string> axisText = new Dictionary<string, string>
        { { "X", "X" }, { "Y", "Y" }, { "Z", "Z" }, { "R", "R" }, { "T", "T" } };
#endif
        public static readonly string[] Available = { Systems, Lines };

        private static string Num(double v) { return v.ToString(CultureInfo.CurrentCulture); }

        /// <summary>The table as text: a header row, then a row for each system or line; null for an unknown table.</summary>
        public static string Get(ModelData m, string key, string sep)
        {
            var rows = new List<string[]>();
            if (key == Systems)
                rows.AddRange(m.GridSystems.Select(g => new[] { g.Key, g.Value.Type, Num(g.Value.X), Num(g.Value.Y),
#if ETABS
                    Num(g.Value.RZ) }));
#else
                    Num(g.Value.Z), Num(g.Value.RZ), Num(g.Value.RY), Num(g.Value.RX) }));
#endif
            else if (key == Lines)
                foreach (var g in m.GridSystems)
                    foreach (var l in g.Value.Lines.Where(l => axisText.ContainsKey(l.Axis)))
#if ETABS
                        rows.Add(l.Axis == "General"
                            ? new[] { g.Key, axisText[l.Axis], l.ID, "", "", Num(l.X1), Num(l.Y1), Num(l.X2), Num(l.Y2), l.BubbleLoc, l.Visible ? "Yes" : "No" }
                            : new[] { g.Key, axisText[l.Axis], l.ID, l.Axis == "T" ? "" : Num(l.Ordinate), l.Axis == "T" ? Num(l.Ordinate) : "", "", "", "", "", l.BubbleLoc, l.Visible ? "Yes" : "No" });
#else
                        rows.Add(new[] { g.Key, axisText[l.Axis], l.ID, l.Axis == "T" ? "" : Num(l.Ordinate), l.Axis == "T" ? Num(l.Ordinate) : "", l.LineType, l.Color.ToString(), l.Visible ? "Yes" : "No", l.BubbleLoc, "", "" });
#endif
            else
                return null;
#if !ETABS
            if (key == Lines && rows.Count == 0) return "";
#endif
            rows.Insert(0, key == Systems ? systemColumns : lineColumns);
            return string.Concat(rows.Select(r => string.Join(sep, r) + "\r\n"));
        }

        /// <summary>Each row of the text as its cells by column name.</summary>
        private static List<Dictionary<string, string>> Rows(string text, string sep)
        {
            var lines = text.Split('\n').Select(l => l.Trim('\r')).Where(l => l.Trim() != "").ToList();
            var result = new List<Dictionary<string, string>>();
            if (lines.Count == 0) return result;
            string[] header = lines[0].Split(new[] { sep }, StringSplitOptions.None);
            foreach (var line in lines.Skip(1))
            {
                string[] cells = line.Split(new[] { sep }, StringSplitOptions.None);
                var row = new Dictionary<string, string>();
                for (int i = 0; i < header.Length; i++) row[header[i].Trim()] = i < cells.Length ? cells[i].Trim() : "";
                result.Add(row);
            }
            return result;
        }

        private static double Parse(Dictionary<string, string> row, string column)
        {
            double v;
            string cell;
            return row.TryGetValue(column, out cell) && double.TryParse(cell, NumberStyles.Float, CultureInfo.CurrentCulture, out v) ? v : 0;
        }

        /// <summary>Applies one staged table to the model; returns the number of rows it could not use.</summary>
        public static int Apply(ModelData m, string key, string text, string sep)
        {
            int errors = 0;
            var rows = Rows(text ?? "", sep);
            if (key == Systems)
            {
                foreach (var row in rows)
                {
                    GridSystem g;
                    if (!m.GridSystems.TryGetValue(row["Name"], out g)) { errors++; continue; }
                    g.Type = row["Type"];
                }
            }
            else if (key == Lines)
            {
                foreach (var g in m.GridSystems.Values) g.Lines.Clear();
                foreach (var row in rows)
                {
                    GridSystem g;
                    string axis = axisText.FirstOrDefault(a => a.Value == row[lineColumns[1]]).Key;
                    if (!m.GridSystems.TryGetValue(row[lineColumns[0]], out g) || axis == null) { errors++; continue; }
                    var l = new GridLine { Axis = axis, ID = row[lineColumns[2]], Visible = row["Visible"] != "No" };
                    l.Ordinate = axis == "T" ? Parse(row, lineColumns[4]) : Parse(row, lineColumns[3]);
#if ETABS
                    l.BubbleLoc = row["Bubble Location"];
                    l.X1 = Parse(row, "X1"); l.Y1 = Parse(row, "Y1"); l.X2 = Parse(row, "X2"); l.Y2 = Parse(row, "Y2");
#else
                    l.BubbleLoc = row["BubbleLoc"];
                    l.LineType = row["LineType"];
#endif
                    g.Lines.Add(l);
                }
            }
            else
                errors = 1;
            return errors;
        }
    }
}
