using System;

namespace Main_clases
{
    public class StringValue : Attribute
    {
        public StringValue(string value)
        {
            Value = value;
        }

        public string Value { get; }
    }

    public static class StringEnum
    {
        public static string GetStringValue(this Enum value)
        {
            // Get the type 
            string output = null;
            try
            {
                var type = value.GetType();

                // Get fieldinfo for this type
                var fi = type.GetField(value.ToString());

                // Get the stringvalue attributes
                // Return the first if there was a match.
                if (fi.GetCustomAttributes(typeof(StringValue), false) is StringValue[] attribs && attribs.Length > 0)
                {
                    output = attribs[0].Value;
                }
            }
            catch
            {
                output = "";
            }

            return output;
        }
    }
}
