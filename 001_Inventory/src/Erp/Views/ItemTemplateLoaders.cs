using Xamarin.Forms;

namespace Erp.Views
{
    /// <summary>Builds a suggestion row of the brand auto-complete: the brand's name.</summary>
    public class BrandItemTemplateLoader
    {
        public Page Root { get; set; }

        public object LoadDataTemplate() => NameRow.Create();
    }

    /// <summary>Builds a suggestion row of the model auto-complete: the model's name.</summary>
    public class ModelItemTemplateLoader
    {
        public Page Root { get; set; }

        public object LoadDataTemplate() => NameRow.Create();
    }

    static class NameRow
    {
        public static View Create()
        {
            var nameLabel = new Label { VerticalOptions = LayoutOptions.Center, WidthRequest = 500 };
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
