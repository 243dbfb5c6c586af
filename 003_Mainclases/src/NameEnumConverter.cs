/*
 * Lets a property grid show and edit enum values by their Description text rather than member
 * names, falling back to the plain name when a member has no description. Unit's enum properties
 * use it, so UForce.KN shows as Kilo-Newtons and that text parses back to KN.
 */
using System;
using System.ComponentModel;
using System.Globalization;
using System.Reflection;

#pragma warning disable CS0692

namespace Main_clases
{
    internal class NameEnumConverter : EnumConverter
    {
        private readonly Type _enumType;

        public NameEnumConverter(Type type) : base(type)
        {
            _enumType = type;
        }

        public override bool CanConvertTo(ITypeDescriptorContext context, Type destType)
        {
            return destType == typeof(string);
        }

        public override object ConvertTo(ITypeDescriptorContext context, CultureInfo culture, object value, Type destType)
        {
            DescriptionAttribute da = null;

            // Any failure is swallowed and the result falls back to value.ToString(). One case is
            // a value that is not a named member, where GetName gives null.
            try
            {
                var fi = _enumType.GetField(Enum.GetName(_enumType, value));
                da = (DescriptionAttribute) Attribute.GetCustomAttribute(fi, typeof(DescriptionAttribute));
            }
            catch
            {
            }

            return da != null ? da.Description : value.ToString();
        }

        public override bool CanConvertFrom(ITypeDescriptorContext context, Type srcType)
        {
            return srcType == typeof(string);
        }

        public override object ConvertFrom(ITypeDescriptorContext context, CultureInfo culture, object value)
        {
            // The first exact description match wins. Text matching no description goes to
            // Enum.Parse, which throws unless the text is a member name.
            foreach (var fi in _enumType.GetFields())
            {
                var da = (DescriptionAttribute) Attribute.GetCustomAttribute(fi, typeof(DescriptionAttribute));
                if (da != null && (string) value == da.Description)
                    return Enum.Parse(_enumType, fi.Name);
            }

            return Enum.Parse(_enumType, (string) value);
        }
    }
}
