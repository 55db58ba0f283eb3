/*
 * Loads the replace-details page's XAML at run time and looks up its two auto-complete controls by
 * name. It also supplies the name-only row template that the brand and model suggestion loaders
 * both build their rows from.
 */
using Syncfusion.XForms.Core;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;

namespace Erp.Views
{
    using Erp.ViewModels;
    using Syncfusion.SfAutoComplete.XForms;
    public partial class UTEquipmentReplaceDetailsPage : ContentPage
    {
        /// <summary>
        /// This function initializes the component runtime.
        /// </summary>
        private void __InitComponentRuntime()
        {
            // Must precede the lookups, since FindByName searches the names that this loaded XAML
            // declares.
            Xamarin.Forms.Xaml.Extensions.LoadFromXaml(this, typeof(UTEquipmentReplaceDetailsPage));
            autoComplete2 = this.FindByName<Syncfusion.SfAutoComplete.XForms.SfAutoComplete>("autoComplete2");
            autoComplete3 = this.FindByName<Syncfusion.SfAutoComplete.XForms.SfAutoComplete>("autoComplete3");
        }

        /// <summary>
        /// Builds the item template of the auto-complete lists: a horizontal row showing the item's name.
        /// </summary>
        private static DataTemplate CreateNombreItemTemplate()
        {
            // The factory runs once per suggestion row, so each row gets its own label bound to
            // that row's item.
            return new DataTemplate(() =>
            {
                var nombreLabel = new Label
                {
                    VerticalOptions = LayoutOptions.Center,
                    WidthRequest = 500
                };
                // Binds against each row's item; an item without Nombre leaves the label empty.
                nombreLabel.SetBinding(Label.TextProperty, "Nombre");

                return new StackLayout
                {
                    Orientation = StackOrientation.Horizontal,
                    Padding = new Thickness(2, 0, 0, 0),
                    Children = { nombreLabel }
                };
            });
        }
    }
}
