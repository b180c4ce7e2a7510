// Stand-in for DevExpress.Data: reads and writes a row's value by field name (public property or field),
// which the grid stand-in uses for its cells.
using System;
using System.Reflection;

namespace DevExpress.Data
{
    public static class RowData
    {
        private const BindingFlags Flags = BindingFlags.Public | BindingFlags.Instance | BindingFlags.IgnoreCase;

        public static object GetValue(object row, string fieldName)
        {
            if (row == null || string.IsNullOrEmpty(fieldName))
            {
                return null;
            }
            PropertyInfo property = row.GetType().GetProperty(fieldName, Flags);
            if (property != null && property.GetIndexParameters().Length == 0)
            {
                return property.GetValue(row, null);
            }
            FieldInfo field = row.GetType().GetField(fieldName, Flags);
            return field != null ? field.GetValue(row) : null;
        }

        public static void SetValue(object row, string fieldName, object value)
        {
            if (row == null || string.IsNullOrEmpty(fieldName))
            {
                return;
            }
            PropertyInfo property = row.GetType().GetProperty(fieldName, Flags);
            if (property != null && property.CanWrite)
            {
                property.SetValue(row, ChangeType(value, property.PropertyType), null);
                return;
            }
            FieldInfo field = row.GetType().GetField(fieldName, Flags);
            if (field != null && !field.IsInitOnly)
            {
                field.SetValue(row, ChangeType(value, field.FieldType));
            }
        }

        private static object ChangeType(object value, Type type)
        {
            if (value == null || type.IsInstanceOfType(value))
            {
                return value;
            }
            Type target = Nullable.GetUnderlyingType(type) ?? type;
            return target.IsEnum ? Enum.ToObject(target, value) : Convert.ChangeType(value, target);
        }
    }
}
