using System.ComponentModel;
using System.Reflection;

namespace Main_clases
{
    public class CustomizePropertyGrid
    {
        // We request the information of the selected object and 
        // we searched the property specific that we want
        public static void BrowsableAttributeChange<T>(T obj, string propertyName, bool browsable)
        {
            var descriptor = TypeDescriptor.GetProperties(obj.GetType())[propertyName];
            // we request the information of the attribute Browsable
            // and the field that represents the visibility
            var attributes = descriptor.Attributes[typeof(BrowsableAttribute)] as BrowsableAttribute;
            // we assign the new value by default
            var fieldinfo = attributes.GetType().GetField("browsable",
                BindingFlags.Instance | BindingFlags.NonPublic);
            if (fieldinfo != null)
                fieldinfo.SetValue(attributes, browsable);
        }

        public static void DisplayNameGridProperty<T>(T obj, string propertyName, string displayName)
        {
            var descriptor = TypeDescriptor.GetProperties(obj.GetType())[propertyName];
            var attributes = descriptor.Attributes[typeof(DisplayNameAttribute)] as DisplayNameAttribute;
            var fieldinfo = attributes.GetType().GetField("_displayName",
                BindingFlags.Instance | BindingFlags.NonPublic);
            if (fieldinfo != null)
                fieldinfo.SetValue(attributes, displayName);
        }
    }
}
