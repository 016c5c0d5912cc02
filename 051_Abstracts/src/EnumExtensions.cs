using System;
using System.ComponentModel;

namespace Abstracts
{
    /// <summary>Display text of enum values.</summary>
    public static class EnumExtensions
    {
        /// <summary>
        /// The member's Description attribute, or its name where it has none (or the value is no
        /// single member).
        /// </summary>
        public static string GetDescription(this Enum value)
        {
            var field = value.GetType().GetField(value.ToString());
            if (field == null)
                return value.ToString();
            var attribute = (DescriptionAttribute)Attribute.GetCustomAttribute(field, typeof(DescriptionAttribute));
            return attribute == null ? value.ToString() : attribute.Description;
        }
    }
}
