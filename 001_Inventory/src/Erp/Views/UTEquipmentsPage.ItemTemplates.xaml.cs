/*
 * Builds row templates for list views and loads the page's XAML in the constructor. Each factory
 * returns a DataTemplate whose lambda builds a fresh horizontal StackLayout of labels, with text
 * bound to properties of that row's binding context.
 */
using Erp.ViewModels;
using Syncfusion.ListView.XForms;
using Xamarin.Essentials;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;

namespace Erp.Views
{
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class UTEquipmentsPage : ContentPage
    {
        public UTEquipmentsPage()
        {
            // Loads the compiled XAML for this partial class, so the elements it declares exist
            // only after this call.
            InitializeComponent();
        }

        private static DataTemplate CreateNameItemTemplate()
        {
            // The lambda runs once per row the template creates, so every row gets its own label
            // instances.
            return new DataTemplate(() =>
            {
                var nameLabel = new Label
                {
                    VerticalOptions = LayoutOptions.Center,
                    WidthRequest = 500d
                };
                // The path is resolved on each row's item; if the item has no Nombre property, the
                // label stays blank instead of throwing.
                nameLabel.SetBinding(Label.TextProperty, "Nombre");

                return new StackLayout
                {
                    Orientation = StackOrientation.Horizontal,
                    Padding = new Thickness(2d, 0d, 0d, 0d),
                    Children = { nameLabel }
                };
            });
        }

        private static DataTemplate CreateCodeAndNameItemTemplate()
        {
            return new DataTemplate(() =>
            {
                var codeLabel = new Label
                {
                    VerticalOptions = LayoutOptions.Center
                };
                codeLabel.SetBinding(Label.TextProperty, "Codigo");

                // The separator's text is fixed, not bound, so an item with Codigo "A1" and Nombre
                // "Pump" shows "A1 - Pump", and an empty code still shows " - Pump".
                var separatorLabel = new Label
                {
                    Text = " - ",
                    VerticalOptions = LayoutOptions.Center
                };

                var nameLabel = new Label
                {
                    VerticalOptions = LayoutOptions.Center
                };
                nameLabel.SetBinding(Label.TextProperty, "Nombre");

                return new StackLayout
                {
                    Orientation = StackOrientation.Horizontal,
                    Padding = new Thickness(2d, 0d, 0d, 0d),
                    Children = { codeLabel, separatorLabel, nameLabel }
                };
            });
        }

        /// <summary>
        /// Produces the same single 500-wide Nombre label row as CreateNameItemTemplate.
        /// </summary>
        private static DataTemplate CreateSecondNameItemTemplate()
        {
            return new DataTemplate(() =>
            {
                var nameLabel = new Label
                {
                    VerticalOptions = LayoutOptions.Center,
                    WidthRequest = 500d
                };
                nameLabel.SetBinding(Label.TextProperty, "Nombre");

                return new StackLayout
                {
                    Orientation = StackOrientation.Horizontal,
                    Padding = new Thickness(2d, 0d, 0d, 0d),
                    Children = { nameLabel }
                };
            });
        }
    }
}
