using System;
using System.Reflection;

namespace Lorvara.Core.Utility
{
    /// <summary>
    /// Reads and parses the text that LorvaraEnumStringValueAttribute gives an enum member.
    /// </summary>
    public static class LorvaraStringEnum
    {
        /// <summary>
        /// The member's text; a member without the attribute gives its name. Of several names for
        /// one value, the first that carries the attribute gives the text, else the first declared.
        /// </summary>
        public static string GetStringValue(this Enum value)
        {
            string name = null;
            foreach (FieldInfo field in value.GetType().GetFields(BindingFlags.Public | BindingFlags.Static))
            {
                if (!Equals(field.GetValue(null), value))
                    continue;
                var attribute = field.GetCustomAttribute<LorvaraEnumStringValueAttribute>();
                if (attribute != null)
                    return attribute.Value;
                name = name ?? field.Name;
            }
            return name ?? value.ToString();
        }

        /// <summary>
        /// The first declared name of the member; of several names for one value, ToString gives
        /// any. A value no member has gives ToString.
        /// </summary>
        public static string GetDeclaredName(this Enum value)
        {
            foreach (FieldInfo field in value.GetType().GetFields(BindingFlags.Public | BindingFlags.Static))
                if (Equals(field.GetValue(null), value))
                    return field.Name;
            return value.ToString();
        }

        /// <summary>
        /// The member whose text (or, failing that, name) is the given string, ignoring case.
        /// Throws ArgumentException when none is.
        /// </summary>
        public static object Parse(Type type, string stringValue)
        {
            foreach (FieldInfo field in type.GetFields(BindingFlags.Public | BindingFlags.Static))
            {
                var attribute = field.GetCustomAttribute<LorvaraEnumStringValueAttribute>();
                if (attribute != null && string.Equals(attribute.Value, stringValue, StringComparison.OrdinalIgnoreCase))
                    return field.GetValue(null);
            }
            return Enum.Parse(type, stringValue, true);
        }
    }
}
