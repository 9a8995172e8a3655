/*
 * Turns enum values into display text: GetDescription prefers the member's DescriptionAttribute
 * and falls back to its name, while GetName returns the name alone.
 */
using System;
using System.ComponentModel;
using System.Reflection;

namespace Sage.UK.ZALVADOR.S50.Migration.Common
{
    public static class EnumExtensions
    {
        /// <summary>
        /// The member's [Description] text (for StatusArea a #Key# token), or its name if it has none.
        /// </summary>
        public static string GetDescription(this Enum value)
        {
            // Combined flags and undefined values match no field, so their ToString text is
            // returned.
            var field = value.GetType().GetField(value.ToString());
            var attribute = field == null ? null : field.GetCustomAttribute<DescriptionAttribute>();
            return attribute == null ? value.ToString() : attribute.Description;
        }

        public static string GetDescription<T>(this T value) where T : struct
        {
            // Boxing a struct that is not an enum and casting it to Enum throws
            // InvalidCastException.
            return GetDescription((Enum)(object)value);
        }

        public static string GetName(this Enum value)
        {
            return Enum.GetName(value.GetType(), value);
        }

        public static string GetName<T>(this T value) where T : struct
        {
            // Enum.GetName gives null for a value with no named member.
            return Enum.GetName(typeof(T), value);
        }
    }
}
