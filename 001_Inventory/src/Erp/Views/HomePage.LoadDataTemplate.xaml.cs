/*
 * Builds, in code, the view for one row of a list of documents: a vertical stack wrapping a
 * four-column grid of labels. Each label binds to a named property of the row's binding context,
 * so the same tree shows whatever item it is later given. Columns hold document number with
 * series, client name, task type and state.
 */
using Xamarin.Forms;
using Xamarin.Forms.Xaml;
namespace Erp.Views
{
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class HomePage : ContentPage
    {
		
		private object LoadDataTemplate()
		{ 
			
			StackLayout mainStackLayout = new StackLayout() { Spacing = 0 };
			// All four columns are "*", so they share the leftover width equally: at 400 wide, 400
			// minus 32 padding and 30 spacing leaves 338, giving 84.5 each.
			Grid contentLayout = new Grid()
			{
				ColumnSpacing = 10,
				Padding = new Thickness(16, 10),
				ColumnDefinitions = {
					new ColumnDefinition{Width =(GridLength)new GridLengthTypeConverter().ConvertFromInvariantString("*"), },
					new ColumnDefinition{Width =(GridLength)new GridLengthTypeConverter().ConvertFromInvariantString("*"), },
                   new ColumnDefinition{Width =(GridLength)new GridLengthTypeConverter().ConvertFromInvariantString("*"), },
                    new ColumnDefinition{Width =(GridLength)new GridLengthTypeConverter().ConvertFromInvariantString("*"), }
                },
			};
			// Zero spacing places the series text directly after the number, with no gap.
			var orderNoStackLayout = new StackLayout() { Orientation = StackOrientation.Horizontal, Spacing=0 };
            orderNoStackLayout.SetValue(Grid.ColumnProperty, 0);


            Label orderLabel = new Label();
            // Binding paths are plain strings resolved at runtime, so a misspelled name just
            // leaves the label empty.
            orderLabel.SetBinding(Label.TextProperty, "NumeroDocumento");


            orderNoStackLayout.Children.Add(orderLabel);
            Label seriesLabel = new Label();
            seriesLabel.SetBinding(Label.TextProperty, "SerieDocumentoNombre");

            orderNoStackLayout.Children.Add(seriesLabel);


            contentLayout.Children.Add(orderNoStackLayout);
            Label nameLabel = new Label();
            nameLabel.SetBinding(Label.TextProperty, "ClienteNombre");
            nameLabel.SetValue(Grid.ColumnProperty, 1);
            // The colour is read once when the row is built, and the cast fails if "Primary" is
            // missing or not a Color.
            nameLabel.TextColor = (Color)Application.Current.Resources["Primary"];
            contentLayout.Children.Add(nameLabel);
            Label taskTypeLabel = new Label();
            taskTypeLabel.SetBinding(Label.TextProperty, "TipoTareaNombre");
            taskTypeLabel.SetValue(Grid.ColumnProperty, 2);
            contentLayout.Children.Add(taskTypeLabel);
            Label stateLabel = new Label();
            stateLabel.SetBinding(Label.TextProperty, "EstadoNombre");
            stateLabel.SetValue(Grid.ColumnProperty, 3);
            contentLayout.Children.Add(stateLabel);

            mainStackLayout.Children.Add(contentLayout);


			return mainStackLayout;
		}

    

    }
}
