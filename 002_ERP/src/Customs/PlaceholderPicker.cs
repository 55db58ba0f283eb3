/*
 * Declares a Picker subclass whose constructor sets nothing, so it acts as a plain Picker.
 */
using Xamarin.Forms;
using Xamarin.Forms.Xaml;
namespace ERP.Customs
{
    public class PlaceholderPicker: Picker
    {
        public PlaceholderPicker()
        {
        }
    }
}
