/*
 * Extension methods that turn loose database values into strings, ints, bools and dates without
 * throwing for ordinary bad input. Null, DBNull and whitespace-only text count as blank and map to
 * "", 0, false or DateTime.MinValue. Text is read and written with the invariant culture, so
 * results do not depend on the machine's locale.
 */
using System;
using System.Globalization;

namespace HelperLib.Extensions
{
    /// <summary>Conversions used everywhere: DBNull and null read as blank, text is trimmed before it is judged.</summary>
    public static class BaseExtensions
    {
        public static bool IsBlank(this object value)
        {
            return value == null || value is DBNull || Convert.ToString(value, CultureInfo.InvariantCulture).Trim().Length == 0;
        }

        public static bool IsNotBlank(this object value) { return !IsBlank(value); }

        public static string C2Str(this object value)
        {
            if (value == null || value is DBNull) return "";
            // Dates get a fixed, sortable form, the same pattern AppManager.GetDateString uses.
            if (value is DateTime) return ((DateTime)value).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture);
            return Convert.ToString(value, CultureInfo.InvariantCulture);
        }

        public static string Str(this object value) { return C2Str(value); }

        public static int C2Int(this object value)
        {
            if (IsBlank(value)) return 0;
            if (value is bool) return (bool)value ? 1 : 0;
            // Numeric types go through Convert.ToInt32, which rounds halves to even (2.5 gives 2).
            // It falls into the catch and returns 0 on overflow or on a type it cannot convert.
            if (value is IConvertible && !(value is string))
            {
                try { return Convert.ToInt32(value, CultureInfo.InvariantCulture); } catch { return 0; }
            }
            decimal d;
            // Text is parsed as a decimal and truncated toward zero. "3.9" gives 3, "1,234" gives
            // 1234 because NumberStyles.Any allows separators, and "abc" gives 0.
            return decimal.TryParse(value.ToString().Trim(), NumberStyles.Any, CultureInfo.InvariantCulture, out d) ? (int)d : 0;
        }

        public static bool C2Bool(this object value)
        {
            if (IsBlank(value)) return false;
            if (value is bool) return (bool)value;
            string s = value.ToString().Trim().ToLowerInvariant();
            // Words are matched after trimming and lowering, so "Yes" is true. Words such as "no"
            // or "false" fall through to the number parse and give false; "2" is true and "0" is
            // false.
            if (s == "true" || s == "yes" || s == "y" || s == "on") return true;
            decimal d;
            return decimal.TryParse(s, NumberStyles.Any, CultureInfo.InvariantCulture, out d) && d != 0;
        }

        public static DateTime C2Date(this object value)
        {
            if (IsBlank(value)) return DateTime.MinValue;
            if (value is DateTime) return (DateTime)value;
            DateTime dt;
            // Text that cannot be parsed gives MinValue, the same as blank input, rather than an
            // exception.
            return DateTime.TryParse(value.ToString(), CultureInfo.InvariantCulture, DateTimeStyles.None, out dt) ? dt : DateTime.MinValue;
        }

        /// <summary>Text equality ignoring case, blanks on both sides count as equal.</summary>
        public static bool Eq(this string text, object other)
        {
            // Both sides pass through C2Str, so null equals "", and Eq("5", 5) is true.
            return string.Equals(C2Str(text), C2Str(other), StringComparison.OrdinalIgnoreCase);
        }
    }
}
