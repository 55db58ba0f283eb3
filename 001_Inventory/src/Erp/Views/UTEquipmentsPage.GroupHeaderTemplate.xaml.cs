/*
 * Builds the list header view in code: an expand chevron and the group key on the left, an item
 * count with a fixed label on the right, and a colored divider line underneath. Colors, the font
 * and the converter come from FindStaticResource, which checks the page's resources before the
 * application's. The bindings read from whatever binding context the returned view receives.
 */
namespace Erp.Views
{
    using Xamarin.Forms;
    using Xamarin.Forms.Xaml;

    public partial class UTEquipmentsPage : global::Xamarin.Forms.ContentPage
    {
        private object LoadDataTemplate()
        {
            var chevronLabel = new Label();
            // The converter turns the boolean IsExpand into the chevron's text, which the icon
            // font set below draws as a glyph; both resources must exist, because the lookup
            // returns null for a missing key.
            chevronLabel.SetBinding(Label.TextProperty, new Binding("IsExpand", converter: (IValueConverter)FindStaticResource("ChevronBoolToIconConverter")));
            chevronLabel.FontFamily = (string)FindStaticResource("MaterialFontFamily");
            chevronLabel.TextColor = (Color)FindStaticResource("Primary");
            chevronLabel.FontSize = Device.GetNamedSize(NamedSize.Medium, typeof(Label));

            var keyLabel = new Label();
            keyLabel.SetBinding(Label.TextProperty, new Binding("Key"));
            keyLabel.TextColor = (Color)FindStaticResource("Secondary");
            keyLabel.FontAttributes = FontAttributes.Bold;
            keyLabel.FontSize = Device.GetNamedSize(NamedSize.Medium, typeof(Label));

            var titleLayout = new StackLayout
            {
                Orientation = StackOrientation.Horizontal
            };
            titleLayout.Children.Add(chevronLabel);
            titleLayout.Children.Add(keyLabel);

            var countLabel = new Label();
            countLabel.SetBinding(Label.TextProperty, new Binding("Count"));

            var tasksLabel = new Label
            {
                Text = "tareas"
            };

            var countLayout = new StackLayout
            {
                Orientation = StackOrientation.Horizontal
            };
            countLayout.Children.Add(countLabel);
            countLayout.Children.Add(tasksLabel);

            // SpaceBetween pushes the title group to the left edge and the count group to the
            // right edge, and the padding keeps both off the borders.
            var headerLayout = new FlexLayout
            {
                Padding = new Thickness(10.0),
                BackgroundColor = new Color(0.9529411792755127, 0.9529411792755127, 0.9529411792755127, 1.0),
                AlignContent = FlexAlignContent.Center,
                JustifyContent = FlexJustify.SpaceBetween
            };
            headerLayout.Children.Add(titleLayout);
            headerLayout.Children.Add(countLayout);

            var divider = new BoxView
            {
                HeightRequest = 2.0,
                BackgroundColor = (Color)FindStaticResource("Primary")
            };

            // Zero spacing keeps the divider flush against the bottom of the header.
            var root = new StackLayout
            {
                Spacing = 0.0
            };
            root.Children.Add(headerLayout);
            root.Children.Add(divider);
            return root;
        }

        private object FindStaticResource(string key)
        {
            // Page resources are checked first, so a page-level key overrides an application-wide
            // key with the same name.
            if (Resources != null && Resources.TryGetValue(key, out var value))
            {
                return value;
            }

            if (Application.Current?.Resources != null && Application.Current.Resources.TryGetValue(key, out value))
            {
                return value;
            }

            // Returns null when neither dictionary has the key, and the callers cast the result
            // directly.
            return null;
        }
    }
}
