// Stand-in for the CSi programs: the database tables that the grid writers read as CSV, edit and
// apply. The tables are views of the model's grid systems in the stand-in's own columns.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;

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
