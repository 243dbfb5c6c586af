// Stand-in for Tekla Structures: not the real Open API. The "running program" is one process-wide
// model, loaded from the JSON file named by the setting (environment variable) TEKLA_MODEL; when
// that file is missing, no model is open. Model.CommitChanges() writes the model back.
//
// Model file schema (every part optional):
// {
//   "ModelName": "Demo",
//   "Beams":         [ { "Identifier": { "ID": 1, "GUID": "..." }, "Type": 0, "Name": "COLUMN",
//                        "StartPoint": { "X": 0, "Y": 0, "Z": 0 }, "EndPoint": { "X": 0, "Y": 0, "Z": 3000 },
//                        "Profile": { "ProfileString": "300*500" }, "Material": { "MaterialString": "C30" },
//                        "Position": { "Plane": 1, "Depth": 1, "Rotation": 0, "RotationOffset": 0 },
//                        "Class": "3", "Finish": "", "CastUnitType": 1, "UserProperties": {} } ]
//                      Type: BEAM 0, PANEL 1, STRIP_FOOTING 2, PAD_FOOTING 3, COLUMN 4
//   "PolyBeams":     [ { ..., "Type": 0, "Contour": { "ContourPoints": [ { "X": 0, "Y": 0, "Z": 0 } ] } } ]
//   "ContourPlates": [ { ..., "Type": 2, "Contour": { "ContourPoints": [...] }, "Profile": { "ProfileString": "PL200" } } ]
//                      Type: PLATE 1, SLAB 2, FLOOR 3, WALL 4, PANEL 5
//   "Grids":         [ { "Name": "Grid", "Origin": {...}, "CoordinateX": "0 6000", "LabelX": "A B", ... } ]
//   "RadialGrids":   [ { "Name": "R", "Origin": {...}, "RadialCoordinates": "...", "RadialLabels": "...", ... } ]
//   "Assemblies": [], "BooleanParts": [], "Components": [ { "Number": 30000070, "Attributes": {}, "Inputs": [] } ]
//   "Materials":     [ { "MaterialName": "C30", "Type": 2, "ProfileDensity": 2400 } ]
//                      Type: MATERIAL_STEEL 1, MATERIAL_CONCRETE 2, MATERIAL_TIMBER 3, MATERIAL_MISC 4, MATERIAL_REBAR 5
//   "Profiles":      [ { "ProfileName": "HEA300", "ProfileItemType": 1, "ProfileItemSubType": 1001,
//                        "Parameters": [ { "Symbol": "h", "Value": 290 }, { "Symbol": "b", "Value": 300 } ] },
//                      { "ProfileName": "PL", "Parametric": true, "ProfileItemType": 5, "ProfileItemSubType": 5001,
//                        "Parameters": [ { "Symbol": "h" }, { "Symbol": "b" } ] } ]
//                      A parametric family matches a profile string that starts with its name; the numbers that
//                      follow (split at *, x, X or -) fill its parameters in order.
//   "Selected":      [ "GUID of a selected object", ... ]
// }
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Newtonsoft.Json;
using Tekla.Structures.Catalogs;
using Tekla.Structures.Model;

namespace Tekla.Structures.StandIn
{
    /// <summary>One entry of the profile catalog.</summary>
    public class ProfileEntry
    {
        public string ProfileName = "";
        public bool Parametric;
        public int ProfileItemType, ProfileItemSubType;
        public List<ProfileItemParameter> Parameters = new List<ProfileItemParameter>();
    }

    /// <summary>The whole state of the open model.</summary>
    public class Store
    {
        public string ModelName;
        public List<Beam> Beams = new List<Beam>();
        public List<PolyBeam> PolyBeams = new List<PolyBeam>();
        public List<ContourPlate> ContourPlates = new List<ContourPlate>();
        public List<Grid> Grids = new List<Grid>();
        public List<RadialGrid> RadialGrids = new List<RadialGrid>();
        public List<Assembly> Assemblies = new List<Assembly>();
        public List<BooleanPart> BooleanParts = new List<BooleanPart>();
        public List<Component> Components = new List<Component>();
        public List<MaterialItem> Materials = new List<MaterialItem>();
        public List<ProfileEntry> Profiles = new List<ProfileEntry>();
        public List<Guid> Selected = new List<Guid>();

        [JsonIgnore] public string Path;
        [JsonIgnore] public DateTime Stamp;
        [JsonIgnore] public TransformationPlane WorkPlane = new TransformationPlane();

        private static Store current;
        private static readonly JsonSerializerSettings settings = new JsonSerializerSettings { ObjectCreationHandling = ObjectCreationHandling.Replace, Formatting = Formatting.Indented };

        /// <summary>The open model: the file that TEKLA_MODEL names, read again when another file is named or the file changed on disk; null when there is none.</summary>
        public static Store Current
        {
            get
            {
                string path = Environment.GetEnvironmentVariable("TEKLA_MODEL");
                if (string.IsNullOrEmpty(path) || !File.Exists(path)) return current = null;
                path = System.IO.Path.GetFullPath(path);
                if (current == null || current.Path != path || File.GetLastWriteTimeUtc(path) > current.Stamp)
                {
                    current = JsonConvert.DeserializeObject<Store>(File.ReadAllText(path), settings) ?? new Store();
                    current.Path = path;
                    current.Stamp = File.GetLastWriteTimeUtc(path);
                    if (string.IsNullOrEmpty(current.ModelName)) current.ModelName = System.IO.Path.GetFileNameWithoutExtension(path);
                    foreach (var o in current.Objects.Where(o => o.Identifier.GUID == Guid.Empty)) current.Identify(o);
                }
                return current;
            }
        }

        public static Store Open()
        {
            var s = Current;
            if (s == null) throw new InvalidOperationException("No Tekla model is open (TEKLA_MODEL names no model file).");
            return s;
        }

        public bool Save()
        {
            File.WriteAllText(Path, JsonConvert.SerializeObject(this, settings));
            Stamp = File.GetLastWriteTimeUtc(Path);
            return true;
        }

        [JsonIgnore]
        public IEnumerable<ModelObject> Objects
        {
            get { return Beams.Cast<ModelObject>().Concat(PolyBeams).Concat(ContourPlates).Concat(Grids).Concat(RadialGrids).Concat(Assemblies).Concat(BooleanParts); }
        }

        public void Identify(ModelObject o)
        {
            o.Identifier = new Identifier { ID = Objects.Select(x => x.Identifier.ID).DefaultIfEmpty(0).Max() + 1, GUID = Guid.NewGuid() };
        }

        /// <summary>A copy made through the file format, so that stored and handed-out objects share nothing.</summary>
        public static T Copy<T>(T o)
        {
            return (T)JsonConvert.DeserializeObject(JsonConvert.SerializeObject(o, settings), o.GetType(), settings);
        }

        private System.Collections.IList ListFor(ModelObject o)
        {
            if (o is Beam) return Beams;
            if (o is PolyBeam) return PolyBeams;
            if (o is ContourPlate) return ContourPlates;
            if (o is Grid) return Grids;
            if (o is RadialGrid) return RadialGrids;
            if (o is Assembly) return Assemblies;
            if (o is BooleanPart) return BooleanParts;
            return null;
        }

        /// <summary>Stores a copy of a new object and gives the caller's object its identifier.</summary>
        public bool Insert(ModelObject o)
        {
            var list = ListFor(o);
            if (list == null) return false;
            Identify(o);
            list.Add(Copy(o));
            return true;
        }

        /// <summary>Replaces the stored copy of an inserted object with its present state.</summary>
        public bool Modify(ModelObject o)
        {
            var list = ListFor(o);
            int at = list == null ? -1 : list.Cast<ModelObject>().ToList().FindIndex(x => x.Identifier.GUID == o.Identifier.GUID);
            if (at < 0) return false;
            list[at] = Copy(o);
            return true;
        }

        /// <summary>The catalog entry for a profile string: a library profile by its name, or a parametric family by prefix.</summary>
        public ProfileEntry FindProfile(string name, bool parametric)
        {
            if (string.IsNullOrEmpty(name)) return null;
            if (!parametric)
                return Profiles.FirstOrDefault(p => !p.Parametric && string.Equals(p.ProfileName, name, StringComparison.OrdinalIgnoreCase));
            var family = Profiles.Where(p => p.Parametric && name.StartsWith(p.ProfileName, StringComparison.OrdinalIgnoreCase) && name.Length > p.ProfileName.Length && (char.IsDigit(name[p.ProfileName.Length]) || name[p.ProfileName.Length] == '.'))
                .OrderByDescending(p => p.ProfileName.Length).FirstOrDefault();
            if (family == null) return null;
            string[] numbers = name.Substring(family.ProfileName.Length).Split(new[] { '*', 'x', 'X', '-' }, StringSplitOptions.RemoveEmptyEntries);
            double v = 0;
            if (numbers.Length == 0 || numbers.Length > family.Parameters.Count || numbers.Any(n => !double.TryParse(n, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, out v))) return null;
            var entry = new ProfileEntry { ProfileName = name, Parametric = true, ProfileItemType = family.ProfileItemType, ProfileItemSubType = family.ProfileItemSubType };
            for (int i = 0; i < family.Parameters.Count; i++)
                entry.Parameters.Add(new ProfileItemParameter { Symbol = family.Parameters[i].Symbol, Value = i < numbers.Length ? double.Parse(numbers[i], System.Globalization.CultureInfo.InvariantCulture) : family.Parameters[i].Value });
            return entry;
        }

        /// <summary>Height and width of a profile string: from the catalog's h and b (or d), else the first two numbers in it.</summary>
        public static double[] Section(string profile)
        {
            var s = Current;
            var entry = s == null ? null : s.FindProfile(profile, false) ?? s.FindProfile(profile, true);
            if (entry != null)
            {
                Func<string, double> p = k => entry.Parameters.Where(x => x.Symbol == k).Select(x => x.Value).FirstOrDefault();
                double h = p("h") != 0 ? p("h") : p("d") != 0 ? p("d") : p("H");
                double b = p("b") != 0 ? p("b") : p("b1") != 0 ? p("b1") : p("d") != 0 ? p("d") : p("W");
                if (h != 0) return new[] { h, b != 0 ? b : h };
            }
            var numbers = System.Text.RegularExpressions.Regex.Matches(profile ?? "", @"\d+(\.\d+)?").Cast<System.Text.RegularExpressions.Match>()
                .Select(m => double.Parse(m.Value, System.Globalization.CultureInfo.InvariantCulture)).ToArray();
            return numbers.Length == 0 ? new double[] { 0, 0 } : new[] { numbers[0], numbers.Length > 1 ? numbers[1] : numbers[0] };
        }
    }
}
