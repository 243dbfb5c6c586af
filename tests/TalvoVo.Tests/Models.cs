using System;
using System.IO;
using Newtonsoft.Json;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace TalvoVo.Tests
{
    /// <summary>Writes stand-in model files and names them in the programs' settings.</summary>
    public static class Models
    {
        public static string Write(string setting, object model)
        {
            // A new GUID gives each call its own temp file. The file is not deleted, and the
            // variable keeps pointing at it until another call replaces it.
            string path = Path.Combine(Path.GetTempPath(), "talvovo-" + Guid.NewGuid().ToString("N") + ".json");
            File.WriteAllText(path, JsonConvert.SerializeObject(model));
            Environment.SetEnvironmentVariable(setting, path);
            return path;
        }

        /// <summary>A CSi model: a concrete and a steel material, four frame sections, a slab and a wall section,
        /// two columns, a beam and a brace, a floor and a wall, a grid system and a story.</summary>
        public static object Csi(bool shells)
        {
            // Geometry: C1 rises from point 1 to point 2 and C2 from point 3 to point 4; B1 joins
            // their tops over 6000; D1 runs diagonally from 1 to 4. F1 lies at Z 3000 and W1
            // stands in the Y 0 plane.
            return new
            {
                Materials = new
                {
                    C30 = new { Type = 2, Weight = 2400.0, Mass = 244.7 },
                    S275 = new { Type = 1, Weight = 7850.0, Mass = 800.5 }
                },
                FrameSections = new
                {
                    R300x500 = new { Type = 8, Material = "C30", RebarType = 1, Values = new { T3 = 500.0, T2 = 300.0 } },
                    B300x600 = new { Type = 8, Material = "C30", RebarType = 2, Values = new { T3 = 600.0, T2 = 300.0 } },
                    D500 = new { Type = 9, Material = "C30", RebarType = 1, Values = new { T3 = 500.0 } },
                    W360 = new { Type = 1, Material = "S275", Values = new { T3 = 360.0, T2 = 170.0, Tf = 12.0, Tw = 8.0, T2b = 170.0, Tfb = 12.0 } }
                },
                AreaSections = new
                {
                    SLAB200 = new { Kind = shells ? "Shell" : "Slab", Material = "C30", Thickness = 200.0 },
                    WALL250 = new { Kind = shells ? "Shell" : "Wall", Material = "C30", Thickness = 250.0 }
                },
                Points = new Dictionary
                {
                    ["1"] = new { X = 0.0, Y = 0.0, Z = 0.0 }, ["2"] = new { X = 0.0, Y = 0.0, Z = 3000.0 },
                    ["3"] = new { X = 6000.0, Y = 0.0, Z = 0.0 }, ["4"] = new { X = 6000.0, Y = 0.0, Z = 3000.0 },
                    ["5"] = new { X = 6000.0, Y = 5000.0, Z = 3000.0 }, ["6"] = new { X = 0.0, Y = 5000.0, Z = 3000.0 }
                },
                Frames = new
                {
                    C1 = new { Point1 = "1", Point2 = "2", Section = "R300x500" },
                    C2 = new { Point1 = "3", Point2 = "4", Section = "D500" },
                    B1 = new { Point1 = "2", Point2 = "4", Section = "B300x600" },
                    D1 = new { Point1 = "1", Point2 = "4", Section = "W360" }
                },
                Areas = new
                {
                    F1 = new { Points = new[] { "2", "4", "5", "6" }, Section = "SLAB200" },
                    W1 = new { Points = new[] { "1", "3", "4", "2" }, Section = "WALL250" }
                },
                GridSystems = new { G1 = new { Lines = new[] { new { Axis = "X", ID = "A", Ordinate = 0.0 }, new { Axis = "X", ID = "B", Ordinate = 6000.0 } } } },
                Stories = new[] { new { Name = "Story1", Height = 3000.0 } }
            };
        }

        /// <summary>
        /// Anonymous types cannot have properties named "1" or "2", so points use a string-keyed
        /// dictionary, which serializes as a JSON object with those keys.
        /// </summary>
        public class Dictionary : System.Collections.Generic.Dictionary<string, object> { }
    }
}
