/*
 * Builds, in code, the row layout for a list of equipment records: a grid whose first narrow
 * column shows the action's value in the icon font and whose other ten columns show text labels
 * bound to fields of each row's data item. Resources are looked up first on the page, then on the
 * application.
 */
using Erp.ViewModels;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;

namespace Erp.Views
{
    public partial class UTEquipmentsPage : ContentPage
    {
        public UTEquipmentsPage()
        {
            // Must run before LoadDataTemplate, so that resources defined in the page's XAML are
            // present when FindResource reads them.
            InitializeComponent();
        }

        /// <summary>
        /// Each call builds new views whose bindings have no source, so they take their values from
        /// each row's BindingContext.
        /// </summary>
        internal object LoadDataTemplate()
        {
            var actionLabel = new Label()
            {
                FontFamily = (string)FindResource("MaterialFontFamily"),
                FontSize = 20,
                TextColor = (Color)FindResource("PrimaryLight")
            };
            // IdAccion goes through the converter from resources, and the result is shown in the
            // font named by the MaterialFontFamily resource.
            actionLabel.SetBinding(Label.TextProperty, new Binding("IdAccion", converter: (IValueConverter)FindResource("ActionToIconConverter")));
            Grid.SetColumn(actionLabel, 0);

            // Column 0 is fixed at 20 to hold the action label, and columns 1 to 10 split what is
            // left equally. For example, a 620-wide row loses 20 to padding, 100 to ten column
            // gaps and 20 to column 0, leaving 480, so each text column is 48 wide.
            var grid = new Grid()
            {
                Padding = new Thickness(10),
                ColumnSpacing = 10,
                ColumnDefinitions = {
                    new ColumnDefinition { Width = new GridLength (20) },
                    new ColumnDefinition { Width = new GridLength (1, GridUnitType.Star) },
                    new ColumnDefinition { Width = new GridLength (1, GridUnitType.Star) },
                    new ColumnDefinition { Width = new GridLength (1, GridUnitType.Star) },
                    new ColumnDefinition { Width = new GridLength (1, GridUnitType.Star) },
                    new ColumnDefinition { Width = new GridLength (1, GridUnitType.Star) },
                    new ColumnDefinition { Width = new GridLength (1, GridUnitType.Star) },
                    new ColumnDefinition { Width = new GridLength (1, GridUnitType.Star) },
                    new ColumnDefinition { Width = new GridLength (1, GridUnitType.Star) },
                    new ColumnDefinition { Width = new GridLength (1, GridUnitType.Star) },
                    new ColumnDefinition { Width = new GridLength (1, GridUnitType.Star) },
                }
            };
            grid.Children.Add(actionLabel);
            grid.Children.Add(CreateBoundLabel("FamiliaTipoEquipoNombre", 1));
            grid.Children.Add(CreateBoundLabel("TipoEquipoNombre", 2));
            grid.Children.Add(CreateBoundLabel("EquipoNombre", 3));
            grid.Children.Add(CreateBoundLabel("AccionNombre", 4));
            grid.Children.Add(CreateBoundLabel("ClienteZonaNombre", 5));
            grid.Children.Add(CreateBoundLabel("Situacion", 6));
            grid.Children.Add(CreateBoundLabel("FechaRetimbre", 7, "{0:dd/MM/yyyy}"));
            // Only the four-digit year of FechaCaducidad is shown, while FechaRetimbre above shows
            // day, month and year.
            grid.Children.Add(CreateBoundLabel("FechaCaducidad", 8, "{0:yyyy}"));
            grid.Children.Add(CreateBoundLabel("EquipoSubNombre", 9));
            grid.Children.Add(CreateBoundLabel("Vehiculo", 10));

            var design = new StackLayout()
            {
                Spacing = 0
            };
            design.Children.Add(grid);
            return design;
        }

        /// <summary>
        /// With no stringFormat, the bound value's own text is shown.
        /// </summary>
        private static Label CreateBoundLabel(string path, int column, string stringFormat = null)
        {
            var label = new Label();
            label.SetBinding(Label.TextProperty, new Binding(path, stringFormat: stringFormat));
            Grid.SetColumn(label, column);
            return label;
        }

        private object FindResource(string key)
        {
            // Page resources take precedence over application resources with the same key, and a
            // key found in neither makes the application dictionary's indexer throw.
            if (Resources != null && Resources.TryGetValue(key, out var value))
                return value;
            return Application.Current.Resources[key];
        }
    }
}
