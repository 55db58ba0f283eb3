/*
 * Builds row templates for list items: each static factory returns a Xamarin.Forms DataTemplate
 * whose lambda runs per item, creating a fresh horizontal StackLayout of labels bound to the
 * item's Nombre and, in one case, Codigo properties. The templates share no state, so they can be
 * created and used in any order.
 */
using Syncfusion.ListView.XForms;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;

namespace Erp.Views
{
    public partial class UTEquipmentActionsPage : ContentPage 
    {
        private static DataTemplate CreateNameTemplate()
        {
            // The lambda, not the method, builds the views, so every row gets its own layout and
            // labels, with bindings resolved against that row's BindingContext.
            return new DataTemplate(() =>
            {
                var layout = new StackLayout
                {
                    Orientation = StackOrientation.Horizontal,
                    Padding = new Thickness(2, 0, 0, 0)
                };

                // The width request of 500 is applied whatever the text length, so names line up
                // across rows.
                var nameLabel = new Label
                {
                    VerticalOptions = LayoutOptions.Center,
                    WidthRequest = 500
                };
                // The binding path is a plain string and is not checked against the item type, so
                // a missing Nombre property leaves the label empty.
                nameLabel.SetBinding(Label.TextProperty, "Nombre");
                layout.Children.Add(nameLabel);

                return layout;
            });
        }

        private static DataTemplate CreateCodeNameTemplate()
        {
            return new DataTemplate(() =>
            {
                var layout = new StackLayout
                {
                    Orientation = StackOrientation.Horizontal,
                    Padding = new Thickness(2, 0, 0, 0)
                };

                // With no width request this label sizes to its text, so the separator and name
                // start further right for longer codes, for example "A1234" versus "A1".
                var codeLabel = new Label
                {
                    VerticalOptions = LayoutOptions.Center
                };
                codeLabel.SetBinding(Label.TextProperty, "Codigo");
                layout.Children.Add(codeLabel);

                // Fixed text, not bound, so it appears in every row even when Codigo or Nombre is
                // empty.
                var separatorLabel = new Label
                {
                    Text = " - ",
                    VerticalOptions = LayoutOptions.Center
                };
                layout.Children.Add(separatorLabel);

                var nameLabel = new Label
                {
                    VerticalOptions = LayoutOptions.Center
                };
                nameLabel.SetBinding(Label.TextProperty, "Nombre");
                layout.Children.Add(nameLabel);

                return layout;
            });
        }

        private static DataTemplate CreateSecondNameTemplate()
        {
            return new DataTemplate(() =>
            {
                var layout = new StackLayout
                {
                    Orientation = StackOrientation.Horizontal,
                    Padding = new Thickness(2, 0, 0, 0)
                };

                // This builds the same view as CreateNameTemplate: one 500-wide label bound to
                // Nombre.
                var nameLabel = new Label
                {
                    VerticalOptions = LayoutOptions.Center,
                    WidthRequest = 500
                };
                nameLabel.SetBinding(Label.TextProperty, "Nombre");
                layout.Children.Add(nameLabel);

                return layout;
            });
        }
    }
}
