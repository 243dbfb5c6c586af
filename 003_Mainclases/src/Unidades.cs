/*
 * Holds the program's table of display units and converts values between internal metres, tons and
 * degrees and the units a user picks. Each Unit records a kind, the chosen enum members and a
 * dimension, and keeps its label text in step with them. Units.Items is filled by RestoreDefault
 * and searched by name. The ConvertShowUnits family turns internal values into shown ones, and
 * ConvertInternalUnits turns them back. AddUnitsPropertyGridItem writes a unit label into a
 * property grid caption.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Reflection;
using System.Windows.Forms;
using static System.Math;
#pragma warning disable CS0660,CS0661
namespace Main_clases
{
    public class Units
    {
        /// <summary>
        /// Each member's Description is the text NameEnumConverter shows in the grid, and its
        /// StringValue is the text GetUnitsLabel builds labels from.
        /// </summary>
        public enum UAngle
        {
            [Description("Degrees"), StringValue("°")] D = 1,
            [Description("Radians"), StringValue("Rad")] R = 2
        }

        public enum UForce
        {
            [Description("Newtons"), StringValue("N")] N = 1,
            [Description("Kilo-Newtons"), StringValue("KN")] KN = 2,
            [Description("Tons"), StringValue("Ton")] T = 3
        }

        public enum ULenght
        {
            [Description("Meters"), StringValue("M")] M = 1,
            [Description("Centimeters"), StringValue("cm")] cm = 2,
            [Description("Milimeters"), StringValue("mm")] mm = 3,
            [Description("Inches"), StringValue("in")] In = 4,
            [Description("Feet"), StringValue("Ft")] ft = 5
        }

        /// <summary>
        /// Chooses which enum parts and which formula the converters and GetUnitsLabel use. None
        /// converts nothing and has an empty label.
        /// </summary>
        public enum UTypes
        {
            [Description("None")] None = 0,
            [Description("Lenght")] L = 1,
            [Description("Force")] F = 2,
            [Description("Force/Lenght")] FdL = 3,
            [Description("ForceXLenght")] FmL = 4,
            [Description("Angle")] A = 5,
            [Description("Lenght/Lenght")] LdL = 6
        }

        public double ZeroTolerance = 0.0001;
        /// <summary>
        /// Empty until RestoreDefault runs. AddUnitsPropertyGridItem reads it by index, so the
        /// order of RestoreDefault's entries matters.
        /// </summary>
        public List<Unit> Items = new List<Unit>();

        public Units()
        {
        }

        public void RestoreDefault()
        {
            // Replaces the list rather than clearing it, giving eleven entries at indexes 0 to 10
            // in this order. All use metres, tons and degrees, so their shown values equal
            // internal ones, except Area/lenght, which shows cm² per metre.
            Items = new List<Unit>();
            Items.Add(new Unit("Lenght", ULenght.M, 1));
            Items.Add(new Unit("Area", ULenght.M, 2));
            Items.Add(new Unit("Volume", ULenght.M, 3));
            Items.Add(new Unit("Force", UForce.T, 1));
            Items.Add(new Unit("Force/Lenght", ULenght.M, UForce.T, UTypes.FdL, 1));
            Items.Add(new Unit("Force/Area", ULenght.M, UForce.T, UTypes.FdL, 2));
            Items.Add(new Unit("Force/Volume", ULenght.M, UForce.T, UTypes.FdL, 3));
            Items.Add(new Unit("Moment", ULenght.M, UForce.T, UTypes.FmL, 1));
            Items.Add(new Unit("Force-Area", ULenght.M, UForce.T, UTypes.FmL, 2));
            Items.Add(new Unit("Angle", UAngle.D, 1));
            Items.Add(new Unit("Area/lenght", ULenght.cm, ULenght.M, 2));
        }

        public int GetPropertyind(string name)
        {
            // Exact, case-sensitive name match. With duplicate names the first one wins, and a
            // missing name gives -1.
            var f = Items.FindIndex(m => m.Name == name);
            if (f == -1)
            {
                return -1;
            }

            return f;
        }

        public Unit GetProperty(string name)
        {
            var f = GetPropertyind(name);
            if (f == -1)
            {
                return null;
            }

            return Items[f];
        }

        public double ConvertShowUnits(string name, double val, int round = 3)
        {
            try
            {
                // An unknown name gives a null Unit. The static overload catches the resulting
                // exception and returns val unconverted and unrounded.
                return ConvertShowUnits(GetProperty(name), val, round);
            }
            catch
            {
                return val;
            }
        }

        public double ConvertInternalUnits(string name, double val)
        {
            try
            {
                // As above, an unknown name leaves val unchanged.
                return ConvertInternalUnits(GetProperty(name), val);
            }
            catch
            {
                return val;
            }
        }

        /// <summary>
        /// Converts internal metres to the chosen unit raised to dim, so areas use dim 2 and
        /// volumes dim 3. For example, 2 m² in mm gives 1000² × 2 = 2,000,000, and 1 m in inches
        /// gives 1 / 0.0254 ≈ 39.37.
        /// </summary>
        public static double ConvertShowUnits(ULenght uLenght, int dim, double val)
        {
            switch (uLenght)
            {
                case ULenght.mm:
                    return Pow(1000, dim) * val;
                case ULenght.cm:
                    return Pow(100, dim) * val;
                case ULenght.M:
                    return val;
                case ULenght.In:
                    return val / Pow(0.0254, dim);
                case ULenght.ft:
                    return val / Pow(0.3048, dim);
                default:
                    return val;
            }
        }

        /// <summary>
        /// Multiplies internal tons by the unit's factor to the power dim, so 2 tons shown in N
        /// gives 2 × 9964.0164 ≈ 19928.03. Members not listed, including 0, return val unchanged.
        /// </summary>
        public static double ConvertShowUnits(UForce uForce, int dim, double val)
        {
            switch (uForce)
            {
                case UForce.N:
                    return Pow(9964.0164472819, dim) * val;
                case UForce.KN:
                    return Pow(9.9640164472819, dim) * val;
                case UForce.T:
                    return val;
                default:
                    return val;
            }
        }

        /// <summary>
        /// Degrees are stored as is. Radians multiply by (π/180)^dim, so 180° shows as π.
        /// </summary>
        public static double ConvertShowUnits(UAngle uAngle, int dim, double val)
        {
            switch (uAngle)
            {
                case UAngle.D:
                    return val;
                case UAngle.R:
                    return Pow(PI / 180, dim) * val;
            }

            return val;
        }

        /// <summary>
        /// Builds composite kinds from the single converters. For FdL the force is converted once
        /// and divided by one length unit to the power Dimension. With KN, cm and Dimension 1, 3
        /// T/m gives 3 × 9.964 ≈ 29.89, divided by 100 ≈ 0.299 kN/cm. FmL multiplies the force
        /// factor by the converted length. LdL divides the converted length by one unit of
        /// ULenght2.
        /// </summary>
        public static double ConvertShowUnits(Unit unit, double val, int round = 3)
        {
            try
            {
                switch (unit.UTypes)
                {
                    case UTypes.L:
                        val = ConvertShowUnits(unit.ULenght, unit.Dimension, val);
                        break;
                    case UTypes.F:
                        val = ConvertShowUnits(unit.UForce, unit.Dimension, val);
                        break;
                    case UTypes.FdL:
                        val = ConvertShowUnits(unit.UForce, 1, val) / ConvertShowUnits(unit.ULenght, unit.Dimension, 1);
                        break;
                    case UTypes.FmL:
                        val = ConvertShowUnits(unit.UForce, 1, 1) * ConvertShowUnits(unit.ULenght, unit.Dimension, val);
                        break;
                    case UTypes.A:
                        val = ConvertShowUnits(unit.UAngle, unit.Dimension, val);
                        break;
                    case UTypes.LdL:
                        val = ConvertShowUnits(unit.ULenght, unit.Dimension, val) / ConvertShowUnits(unit.ULenght2, 1, 1);
                        break;
                }

                // A round of -1 skips rounding. Otherwise Math.Round keeps that many decimals, 3
                // by default. None leaves val unconverted but still rounds it.
                return round != -1 ? Round(val, round) : val;
            }
            catch
            {
                return val;
            }
        }

        /// <summary>
        /// Reverses the matching show conversion, so 2,000,000 mm² with dim 2 gives 0.001² ×
        /// 2,000,000 = 2 m².
        /// </summary>
        public static double ConvertInternalUnits(ULenght uLenght, int dim, double val)
        {
            switch (uLenght)
            {
                case ULenght.mm:
                    return Pow(0.001, dim) * val;
                case ULenght.cm:
                    return Pow(0.01, dim) * val;
                case ULenght.M:
                    return val;
                case ULenght.In:
                    return val * Pow(0.0254, dim);
                case ULenght.ft:
                    return val * Pow(0.3048, dim);
                default:
                    return val;
            }
        }

        /// <summary>
        /// Each factor is approximately the reciprocal of the matching show factor, so converting
        /// to shown units and back returns the original value up to rounding.
        /// </summary>
        public static double ConvertInternalUnits(UForce uForce, int dim, double val)
        {
            switch (uForce)
            {
                case UForce.N:
                    return Pow(0.00010036113501928146, dim) * val;
                case UForce.KN:
                    return Pow(0.10036113501928147, dim) * val;
                case UForce.T:
                    return val;
                default:
                    return val;
            }
        }

        public static double ConvertInternalUnits(UAngle uAngle, int dim, double val)
        {
            switch (uAngle)
            {
                case UAngle.D:
                    return val;
                case UAngle.R:
                    return Pow(180 / PI, dim) * val;
            }

            return val;
        }

        /// <summary>
        /// Mirrors the show formulas with inverse factors. For example, 0.299 with KN, cm and
        /// Dimension 1 gives 0.299 × 0.10036 / 0.01 ≈ 3 T/m. Unlike ConvertShowUnits it never
        /// rounds.
        /// </summary>
        public static double ConvertInternalUnits(Unit unit, double val)
        {
            try
            {
                switch (unit.UTypes)
                {
                    case UTypes.L:
                        val = ConvertInternalUnits(unit.ULenght, unit.Dimension, val);
                        break;
                    case UTypes.F:
                        val = ConvertInternalUnits(unit.UForce, unit.Dimension, val);
                        break;
                    case UTypes.FdL:
                        val = ConvertInternalUnits(unit.UForce, 1, val) / ConvertInternalUnits(unit.ULenght, unit.Dimension, 1);
                        break;
                    case UTypes.FmL:
                        val = ConvertInternalUnits(unit.UForce, 1, 1) * ConvertInternalUnits(unit.ULenght, unit.Dimension, val);
                        break;
                    case UTypes.A:
                        val = ConvertInternalUnits(unit.UAngle, unit.Dimension, val);
                        break;
                    case UTypes.LdL:
                        val = ConvertInternalUnits(unit.ULenght, unit.Dimension, val) / ConvertInternalUnits(unit.ULenght2, 1, 1);
                        break;
                }

                return val;
            }
            catch
            {
                return val;
            }
        }

        /// <summary>
        /// Cuts any existing suffix from one character before the first '(', then appends the label
        /// of configuration unit ind, so 'Span (M)' becomes 'Span (cm)'. The new name is written
        /// into the property's DisplayNameAttribute through its private _displayName field. Refresh
        /// then redraws the grid with the new caption. PrG needs a selected object whose type has
        /// propertyName.
        /// </summary>
        public static void AddUnitsPropertyGridItem(PropertyGrid PrG, String propertyName, int ind)
        {
            var selectedObject = PrG.SelectedObject;
            var property = TypeDescriptor.GetProperties(selectedObject.GetType())[propertyName];
            var name = property.DisplayName;
            if (name.Contains("("))
                name = name.Substring(0, name.IndexOf("(") - 1);
            name += " (" + Detailing.configuration.Units.Items[ind].GetUnitsLabel() + ")";
            var attributes = property.Attributes[typeof(DisplayNameAttribute)] as DisplayNameAttribute;
            var fieldinfo = attributes.GetType().GetField("_displayName", BindingFlags.Instance | BindingFlags.NonPublic);
            if (fieldinfo != null)
                fieldinfo.SetValue(attributes, name);
            PrG.Refresh();
        }
    }

    /// <summary>
    /// One entry of the units table. Each enum property setter rebuilds Label. UTypes and Dimension
    /// are plain fields, which a property grid does not list, and changing them from code does not
    /// refresh Label.
    /// </summary>
    public class Unit
    {
        protected const string General = "General";
        protected const string Unittitle = "Unit";

        public Units.UTypes UTypes;
        public int Dimension;
        private Units.UForce _uforce;
        private Units.ULenght _ulenght;
        private Units.ULenght _ulenght2;
        private Units.UAngle _uangle;

        [Category(General), Browsable(true), ReadOnly(true), Description("Name of the unit")]
        public string Name { get; set; }

        [Category(Unittitle), Browsable(true), DisplayName("Force"), Description("Units Force")]
        [TypeConverter(typeof(NameEnumConverter))]
        public Units.UForce UForce
        {
            get => _uforce;
            set
            {
                _uforce = value;
                Label = GetUnitsLabel();
            }
        }

        [Category(Unittitle), Browsable(true), DisplayName("Lenght"), Description("Units Length")]
        [TypeConverter(typeof(NameEnumConverter))]
        public Units.ULenght ULenght
        {
            get => _ulenght;
            set
            {
                _ulenght = value;
                Label = GetUnitsLabel();
            }
        }

        [Category(Unittitle), Browsable(true), DisplayName("Lenght"), Description("Units Length")]
        [TypeConverter(typeof(NameEnumConverter))]
        public Units.ULenght ULenght2
        {
            get => _ulenght2;
            set
            {
                _ulenght2 = value;
                Label = GetUnitsLabel();
            }
        }

        [Category(Unittitle), Browsable(true), DisplayName("Angle"), Description("Units Angle")]
        [TypeConverter(typeof(NameEnumConverter))]
        public Units.UAngle UAngle
        {
            get => _uangle;
            set
            {
                _uangle = value;
                Label = GetUnitsLabel();
            }
        }

        [Category(Unittitle), Browsable(true), ReadOnly(true), DisplayName("Label"), Description("Units Label")]
        public string Label { get; set; }

        public Unit()
        {
        }

        public Unit(string name)
        {
            // The constructors pass 0 for enum parts their kind does not use. 0 is no member of
            // those enums, so GetStringValue on it yields an empty string, but GetUnitsLabel reads
            // only the parts the kind needs.
            NewUnit(name, 0, 0, 0, 0, Units.UTypes.None, 0);
        }

        public Unit(string name, Units.ULenght uLenght, int dim)
        {
            NewUnit(name, uLenght, 0, 0, 0, Units.UTypes.L, dim);
        }

        public Unit(string name, Units.UForce uForce, int dim)
        {
            NewUnit(name, 0, 0, uForce, 0, Units.UTypes.F, dim);
        }

        public Unit(string name, Units.UAngle uAngle, int dim)
        {
            NewUnit(name, 0, 0, 0, uAngle, Units.UTypes.A, dim);
        }

        public Unit(string name, Units.ULenght uLenght, Units.UForce uForce, Units.UTypes uTypes, int dim)
        {
            NewUnit(name, uLenght, 0, uForce, 0, uTypes, dim);
        }

        public Unit(string name, Units.ULenght uLenght, Units.ULenght uLenght2, int dim)
        {
            NewUnit(name, uLenght, uLenght2, 0, 0, Units.UTypes.LdL, dim);
        }

        /// <summary>
        /// Sets the backing fields directly, bypassing the setters, and builds Label once after
        /// every part is in place.
        /// </summary>
        public void NewUnit(string name, Units.ULenght uLenght, Units.ULenght uLenght2, Units.UForce uForce, Units.UAngle uAngle, Units.UTypes uTypes, int dim)
        {
            Name = name;
            _ulenght = uLenght;
            _ulenght2 = uLenght2;
            _uforce = uForce;
            _uangle = uAngle;
            UTypes = uTypes;
            Dimension = dim;
            Label = GetUnitsLabel().Substring(0);
        }

        /// <summary>
        /// Appends Dimension only when it is above 1. It goes after the length for FdL and FmL and
        /// before the slash for LdL. The defaults give labels such as M2, Ton/M2, Ton-M, ° and
        /// cm2/M. Angles ignore Dimension.
        /// </summary>
        public string GetUnitsLabel()
        {
            var StrSqr = "";
            if (Dimension > 1)
                StrSqr = Dimension.ToString();
            switch (UTypes)
            {
                case Units.UTypes.None:
                    return "";
                case Units.UTypes.L:
                    return ULenght.GetStringValue() + StrSqr;
                case Units.UTypes.F:
                    return UForce.GetStringValue() + StrSqr;
                case Units.UTypes.FdL:
                    return UForce.GetStringValue()
                           + "/" + ULenght.GetStringValue()
                           + StrSqr;
                case Units.UTypes.FmL:
                    return UForce.GetStringValue()
                           + "-" + ULenght.GetStringValue() + StrSqr;
                case Units.UTypes.A:
                    return UAngle.GetStringValue();
                case Units.UTypes.LdL:
                    return ULenght.GetStringValue()
                           + StrSqr
                           + "/" + ULenght2.GetStringValue();
                default:
                    return "";
            }
        }

        public override string ToString()
        {
            return Name;
        }
    }
}
