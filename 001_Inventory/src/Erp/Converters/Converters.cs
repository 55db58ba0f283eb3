using System;
using System.Globalization;
using Xamarin.Forms;

namespace Erp.Converters
{
    /// <summary>Any int other than 0 is true.</summary>
    public class IntToBoolConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
            => value != null && System.Convert.ToInt32(value) != 0;

        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
            => value is bool b && b ? 1 : 0;
    }

    /// <summary>A string with text is true; null or empty is false.</summary>
    public class StringToBoolConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
            => !string.IsNullOrEmpty(value as string);

        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
            => throw new NotSupportedException();
    }

    /// <summary>Glyphs of the Material Design Icons font (MaterialFontFamily in App.xaml).</summary>
    internal static class Icons
    {
        public static readonly string ChevronDown = char.ConvertFromUtf32(0xF0140);
        public static readonly string ChevronUp = char.ConvertFromUtf32(0xF0143);
        public static readonly string CheckCircle = char.ConvertFromUtf32(0xF05E0);
        public static readonly string ClockOutline = char.ConvertFromUtf32(0xF0150);
        public static readonly string Wifi = char.ConvertFromUtf32(0xF05A9);
        public static readonly string WifiOff = char.ConvertFromUtf32(0xF05AA);
    }

    /// <summary>An expanded group shows a chevron up, a collapsed one a chevron down.</summary>
    public class ChevronBoolToIconConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
            => value is bool b && b ? Icons.ChevronUp : Icons.ChevronDown;

        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
            => throw new NotSupportedException();
    }

    /// <summary>Done shows a check, not done a clock.</summary>
    public class DoneBoolToIconConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
            => value is bool b && b ? Icons.CheckCircle : Icons.ClockOutline;

        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
            => throw new NotSupportedException();
    }

    /// <summary>Internet on shows a wifi icon, off a crossed-out wifi.</summary>
    public class InternetBoolToIconConverter : IValueConverter
    {
        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
            => value is bool b && b ? Icons.Wifi : Icons.WifiOff;

        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
            => throw new NotSupportedException();
    }

    /// <summary>
    /// The icon of an equipment action id (StaticData.EquipmentAction): none, replace for a
    /// while, install, check, recharge, retimbre, replace by new, replace, remove, repair.
    /// </summary>
    public class ActionToIconConverter : IValueConverter
    {
        static readonly int[] glyphs =
        {
            0xF0766, // 0 sin acción: circle outline
            0xF04E1, // 1 substituir temporalmente: swap
            0xF0415, // 2 instalar: plus
            0xF012C, // 3 revisar: check
            0xF0450, // 4 recargar: refresh
            0xF0CDE, // 5 retimbrar: stamp
            0xF04E1, // 6 substituir por nuevo: swap
            0xF04E1, // 7 substituir: swap
            0xF01B4, // 8 retirar: delete
            0xF1064, // 9 reparar: tools
        };

        public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
        {
            var id = value == null ? 0 : System.Convert.ToInt32(value);
            return char.ConvertFromUtf32(id >= 0 && id < glyphs.Length ? glyphs[id] : glyphs[0]);
        }

        public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture)
            => throw new NotSupportedException();
    }
}
