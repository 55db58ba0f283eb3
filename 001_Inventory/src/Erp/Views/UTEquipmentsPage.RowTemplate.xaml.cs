/*
 * Builds, in code, the visual for one equipment row: a tinted stack holding an eleven-column grid
 * in which a leading icon and ten text labels each bind to one property of the row's binding
 * context. LoadDataTemplate lays out the grid and relies on CreateLabel to attach each binding and
 * assign its column, so every cell is positioned only through the column index passed in.
 */
using Syncfusion.ListView.XForms;
using Syncfusion.SfPullToRefresh.XForms;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;
using Syncfusion.ListView;
namespace Erp.Views
{
    public partial class UTEquipmentsPage : ContentPage
    {
        /// <summary>
        /// Each call creates a fresh view tree, so no controls are shared between rows; app-level
        /// resources are read at call time, and a missing key or a value of another type makes the
        /// lookup or cast throw.
        /// </summary>
        private object LoadDataTemplate()
        {
            // The converter turns the IdAccion value into icon text, which only renders as a glyph
            // because of the icon font set on the next line.
            var actionIcon = CreateLabel(new Binding("IdAccion", converter: (IValueConverter)Application.Current.Resources["ActionToIconConverter"]), 0);
            actionIcon.FontFamily = (string)Application.Current.Resources["MaterialFontFamily"];
            actionIcon.FontSize = 20;
            actionIcon.TextColor = (Color)Application.Current.Resources["PrimaryLight"];

            // The outer stack carries the row background; the grid inside carries the padding and
            // columns.
            return new StackLayout
            {
                Spacing = 0,
                BackgroundColor = (Color)Application.Current.Resources["Secondary2SuperLight"],
                Children = {
                    new Grid
                    {
                        // Column 0 is a fixed 20 units for the icon; the ten star columns split
                        // the remaining width equally, so each text label gets a tenth of it.
                        ColumnSpacing = 10,
                        Padding = new Thickness(10),
                        ColumnDefinitions =
                        {
                            new ColumnDefinition { Width = (GridLength)new GridLengthTypeConverter().ConvertFromInvariantString("20") },
                            new ColumnDefinition { Width = (GridLength)new GridLengthTypeConverter().ConvertFromInvariantString("*") },
                            new ColumnDefinition { Width = (GridLength)new GridLengthTypeConverter().ConvertFromInvariantString("*") },
                            new ColumnDefinition { Width = (GridLength)new GridLengthTypeConverter().ConvertFromInvariantString("*") },
                            new ColumnDefinition { Width = (GridLength)new GridLengthTypeConverter().ConvertFromInvariantString("*") },
                            new ColumnDefinition { Width = (GridLength)new GridLengthTypeConverter().ConvertFromInvariantString("*") },
                            new ColumnDefinition { Width = (GridLength)new GridLengthTypeConverter().ConvertFromInvariantString("*") },
                            new ColumnDefinition { Width = (GridLength)new GridLengthTypeConverter().ConvertFromInvariantString("*") },
                            new ColumnDefinition { Width = (GridLength)new GridLengthTypeConverter().ConvertFromInvariantString("*") },
                            new ColumnDefinition { Width = (GridLength)new GridLengthTypeConverter().ConvertFromInvariantString("*") },
                            new ColumnDefinition { Width = (GridLength)new GridLengthTypeConverter().ConvertFromInvariantString("*") },
                        },
                        Children =
                        {
                            actionIcon,
                            CreateLabel(new Binding("FamiliaTipoEquipoNombre"), 1),
                            CreateLabel(new Binding("TipoEquipoNombre"), 2),
                            CreateLabel(new Binding("EquipoNombre"), 3),
                            CreateLabel(new Binding("AccionNombre"), 4),
                            CreateLabel(new Binding("ClienteZonaNombre"), 5),
                            CreateLabel(new Binding("Situacion"), 6),
                            CreateLabel(new Binding("FechaRetimbre", stringFormat: "{0:dd/MM/yyyy}"), 7),
                            CreateLabel(new Binding("FechaCaducidad", stringFormat: "{0:yyyy}"), 8),
                            CreateLabel(new Binding("EquipoSubNombre"), 9),
                            CreateLabel(new Binding("Vehiculo"), 10),
                        }
                    }
                }
            };
        }

        /// <summary>
        /// Binds the label's Text to the given binding and places it in the given grid column.
        /// </summary>
        private static Label CreateLabel(BindingBase textBinding, int column)
        {
            var label = new Label();
            label.SetBinding(Label.TextProperty, textBinding);
            // The column is an attached property, so it only takes effect once the label is added
            // to a Grid's children.
            Grid.SetColumn(label, column);
            return label;
        }
    }
}
