/*
 * Builds the equipment details page and gives its three auto-complete controls item templates made
 * in code. The first shows each suggestion as code, dash and name; the other two show only the
 * name.
 */
using Xamarin.Forms;
using Xamarin.Forms.Xaml;

namespace Erp.Views
{
    public partial class UTEquipmentDetailsPage : ContentPage
    {
        public UTEquipmentDetailsPage()
        {
            // Must come first: it loads the XAML that declares autoComplete1 to autoComplete3,
            // which the next lines use.
            InitializeComponent();
            // The method itself is passed, so the template builds new labels for every suggestion
            // row.
            autoComplete1.ItemTemplate = new DataTemplate(CreateCodeNameItemView);
            autoComplete2.ItemTemplate = new DataTemplate(CreateNameItemView);
            autoComplete3.ItemTemplate = new DataTemplate(CreateNameItemView);
        }

        private static View CreateCodeNameItemView()
        {
            var codeLabel = new Label { VerticalOptions = LayoutOptions.Center };
            codeLabel.SetBinding(Label.TextProperty, "Codigo");

            // The dash is fixed text, so it still shows when Codigo is null or empty.
            var separatorLabel = new Label { Text = " - ", VerticalOptions = LayoutOptions.Center };

            var nameLabel = new Label { VerticalOptions = LayoutOptions.Center };
            nameLabel.SetBinding(Label.TextProperty, "Nombre");

            return new StackLayout
            {
                Orientation = StackOrientation.Horizontal,
                Padding = new Thickness(2, 0, 0, 0),
                Children = { codeLabel, separatorLabel, nameLabel }
            };
        }

        private static View CreateNameItemView()
        {
            var nameLabel = new Label
            {
                VerticalOptions = LayoutOptions.Center,
                WidthRequest = 500
            };
            // The path binds against each suggestion's item; an item without Nombre leaves the
            // label blank.
            nameLabel.SetBinding(Label.TextProperty, "Nombre");

            return new StackLayout
            {
                Orientation = StackOrientation.Horizontal,
                Padding = new Thickness(2, 0, 0, 0),
                Children = { nameLabel }
            };
        }
    }
}
