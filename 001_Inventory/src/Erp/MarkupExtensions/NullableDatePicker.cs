using System;
using Xamarin.Forms;

namespace Erp.MarkupExtensions
{
    /// <summary>
    /// A DatePicker whose date may be empty: NullableDate null shows no date, and picking a date
    /// sets NullableDate. OriginalFormat is the format of a date that is shown.
    /// </summary>
    public class NullableDatePicker : DatePicker
    {
        public static readonly BindableProperty NullableDateProperty = BindableProperty.Create(nameof(NullableDate), typeof(DateTime?), typeof(NullableDatePicker), null, BindingMode.TwoWay,
            propertyChanged: (b, o, n) => ((NullableDatePicker)b).ShowDate());
        public static readonly BindableProperty OriginalFormatProperty = BindableProperty.Create(nameof(OriginalFormat), typeof(string), typeof(NullableDatePicker), "d",
            propertyChanged: (b, o, n) => ((NullableDatePicker)b).ShowDate());

        public NullableDatePicker()
        {
            ShowDate();
            DateSelected += (s, e) => NullableDate = e.NewDate;
        }

        public DateTime? NullableDate
        {
            get => (DateTime?)GetValue(NullableDateProperty);
            set => SetValue(NullableDateProperty, value);
        }

        public string OriginalFormat
        {
            get => (string)GetValue(OriginalFormatProperty);
            set => SetValue(OriginalFormatProperty, value);
        }

        void ShowDate()
        {
            if (NullableDate.HasValue)
            {
                Date = NullableDate.Value;
                Format = OriginalFormat;
            }
            else
            {
                Format = " ";
            }
        }
    }
}
