/*
 * Builds the page's whole view tree in code, with every binding resolved against the page's
 * BindingContext. The tree has a step bar, a three-column grid (read-only current equipment;
 * replacement year, brand and model; readings, discount and comment), a save button and a busy
 * overlay. Most inputs bind IsEnabled to TaskIsActive, so they lock together. The static helpers
 * each build one small element, and CreateEntryField wraps its entry through CreateInputLayout.
 * Every style and color key they read must already be in the application resources when
 * InitializeComponent runs.
 */
using Erp.MarkupExtensions;
using Erp.Services;
using Erp.ViewModels;
using Syncfusion.SfAutoComplete.XForms;
using Syncfusion.XForms.TextInputLayout;
using System.ComponentModel;
using System.Linq;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;

namespace Erp.Views
{
    public partial class UTEquipmentReplaceDetailsPage : ContentPage
    {
        /// <summary>
        /// Kept as fields, not locals, so the page's other members can reach the brand picker once
        /// InitializeComponent has assigned it; it is null before that.
        /// </summary>
        private SfAutoComplete autoComplete2;
        /// <summary>
        /// The model picker, held the same way as the brand picker.
        /// </summary>
        private SfAutoComplete autoComplete3;

        /// <summary>
        /// The busy overlay is added to rootLayout after mainLayout, so it is drawn on top and
        /// blocks taps while IsBusy is set.
        /// </summary>
        private void InitializeComponent()
        {
            this.SetBinding(TitleProperty, "Title");

            var saveToolbarItem = new BindableToolbarItem { Text = "Guardar y continuar" };
            saveToolbarItem.SetBinding(MenuItem.CommandProperty, "SaveUTECommand");
            saveToolbarItem.SetBinding(BindableToolbarItem.IsVisibleProperty, "TaskIsActive");
            ToolbarItems.Add(saveToolbarItem);

            var steps = new FlexLayout();
            steps.Children.Add(CreateStep("1.", "Datos del equipo", "Secondary2Light", "GoToFirstStepCommand", false));
            steps.Children.Add(CreateStepSeparator());
            steps.Children.Add(CreateStep("2.", "Revisión", "Secondary2Light", "GoToSecondStepCommand", false));
            steps.Children.Add(CreateStepSeparator());
            steps.Children.Add(CreateStep("2.1", "Datos del equipo de substitución", "Secondary2", null, true));
            steps.Children.Add(CreateStepSeparator());
            steps.Children.Add(CreateStep("3.", "Acta", "Secondary2SuperLight", null, false));

            var grid = new Grid
            {
                Padding = new Thickness(20),
                ColumnSpacing = 20
            };
            grid.ColumnDefinitions.Add(new ColumnDefinition { Width = new GridLength(2.5, GridUnitType.Star) });
            grid.ColumnDefinitions.Add(new ColumnDefinition { Width = new GridLength(3.75, GridUnitType.Star) });
            grid.ColumnDefinitions.Add(new ColumnDefinition { Width = new GridLength(3.75, GridUnitType.Star) });

            var currentEquipmentColumn = new StackLayout();
            Grid.SetColumn(currentEquipmentColumn, 0);
            currentEquipmentColumn.Children.Add(CreateReadOnlyField("Familia", "UserTaskEquipment.FamiliaTipoEquipoNombre"));
            currentEquipmentColumn.Children.Add(CreateReadOnlyField("Tipo", "UserTaskEquipment.TipoEquipoNombre"));
            currentEquipmentColumn.Children.Add(CreateReadOnlyField("Número de serie", "UserTaskEquipment.EquipoNombre"));
            grid.Children.Add(currentEquipmentColumn);

            var replacementColumn = new StackLayout();
            Grid.SetColumn(replacementColumn, 1);

            var yearPicker = new NullableDatePicker();
            yearPicker.SetValue(NullableDatePicker.OriginalFormatProperty, "yyyy");
            yearPicker.SetBinding(NullableDatePicker.NullableDateProperty, "UserTaskEquipment.FechaCaducidad");
            yearPicker.SetValue(DatePicker.FontSizeProperty, 14d);
            yearPicker.SetBinding(IsEnabledProperty, "TaskIsActive");
            yearPicker.TabIndex = 1;
            replacementColumn.Children.Add(new StackLayout
            {
                Spacing = 2,
                Children = { CreateInputLayout("Año de fabricación", yearPicker) }
            });

            autoComplete2 = new SfAutoComplete { StyleId = "autoComplete2" };
            autoComplete2.SetBinding(SfAutoComplete.DataSourceProperty, "Brands");
            autoComplete2.ValueChanged += Handle_ValueChanged_Brand;
            autoComplete2.SetValue(SfAutoComplete.DisplayMemberPathProperty, "Nombre");
            autoComplete2.SelectionChanged += Handle_SelectionChanged_Brand;
            autoComplete2.SetBinding(SfAutoComplete.SelectedItemProperty, "SelectedBrand");
            autoComplete2.TabIndex = 2;
            autoComplete2.SetValue(SfAutoComplete.ItemTemplateProperty, new DataTemplate(new BrandItemTemplateLoader { Root = this }.LoadDataTemplate));
            replacementColumn.Children.Add(new StackLayout
            {
                Spacing = 2,
                Children = { CreateInputLayout("Marca", autoComplete2) }
            });

            autoComplete3 = new SfAutoComplete { StyleId = "autoComplete3" };
            autoComplete3.SetBinding(SfAutoComplete.DataSourceProperty, "Models");
            autoComplete3.ValueChanged += Handle_ValueChanged_Model;
            autoComplete3.SetValue(SfAutoComplete.DisplayMemberPathProperty, "Nombre");
            autoComplete3.SelectionChanged += Handle_SelectionChanged_Model;
            autoComplete3.SetBinding(SfAutoComplete.SelectedItemProperty, "SelectedModel");
            autoComplete3.TabIndex = 3;
            autoComplete3.SetValue(SfAutoComplete.ItemTemplateProperty, new DataTemplate(new ModelItemTemplateLoader { Root = this }.LoadDataTemplate));
            replacementColumn.Children.Add(new StackLayout
            {
                Spacing = 2,
                Children = { CreateInputLayout("Modelo", autoComplete3) }
            });
            grid.Children.Add(replacementColumn);

            var readingsColumn = new StackLayout();
            Grid.SetColumn(readingsColumn, 2);
            readingsColumn.Children.Add(CreateEntryField("EquipmentFamily.Presion", "Presión", "UserTaskEquipment.Presion", 4, false));
            readingsColumn.Children.Add(CreateEntryField("EquipmentFamily.IntensidadBateria", "Intensidad de la batería", "UserTaskEquipment.IntensidadBateria", 5, true));
            readingsColumn.Children.Add(CreateEntryField("EquipmentFamily.Temperatura", "Temperatura", "UserTaskEquipment.Temperatura", 6, false));
            readingsColumn.Children.Add(CreateEntryField("EquipmentFamily.Caudal", "Caudal", "UserTaskEquipment.Caudal", 7, false));
            readingsColumn.Children.Add(CreateEntryField("EquipmentFamily.RPM", "RPM", "UserTaskEquipment.RPM", 8, false));
            readingsColumn.Children.Add(CreateEntryField("EquipmentFamily.Precio", "Precio", "UserTaskEquipment.Precio", 9, true));

            var discountRow = new FlexLayout();
            var discountField = CreateEntryField("EquipmentFamily.Descuento", "Descuento", "UserTaskEquipment.Descuento", 10, true);
            FlexLayout.SetGrow(discountField, 1f);
            discountRow.Children.Add(discountField);

            var discountInEurosLabel = new Label
            {
                Text = "Descuento en euros",
                Style = GetResource<Style>("MicroLabel")
            };
            var discountInEurosSwitch = new Switch();
            discountInEurosSwitch.SetBinding(Switch.IsToggledProperty, "UserTaskEquipment.DescuentoEnEuros");
            discountInEurosSwitch.SetBinding(IsEnabledProperty, "TaskIsActive");
            var discountInEurosField = new StackLayout
            {
                Spacing = 2,
                WidthRequest = 140,
                Children = { discountInEurosLabel, discountInEurosSwitch }
            };
            discountInEurosField.SetBinding(IsVisibleProperty, "EquipmentFamily.DescuentoEnEuros");
            discountRow.Children.Add(discountInEurosField);
            readingsColumn.Children.Add(discountRow);

            var commentEditor = new Editor
            {
                AutoSize = EditorAutoSizeOption.TextChanges,
                FontSize = 15,
                Margin = new Thickness(0, 0, 0, 4),
                TabIndex = 11
            };
            commentEditor.SetBinding(Editor.TextProperty, "UserTaskEquipment.Comentario");
            commentEditor.SetBinding(IsEnabledProperty, "TaskIsActive");
            readingsColumn.Children.Add(new StackLayout
            {
                Children = { CreateInputLayout("Comentario", commentEditor) }
            });
            grid.Children.Add(readingsColumn);

            var saveButton = new Button
            {
                Text = "Guardar y continuar",
                Style = GetResource<Style>("BtnPrimary"),
                Margin = new Thickness(0, 0, 20, 10)
            };
            saveButton.SetBinding(Button.CommandProperty, "SaveUTECommand");
            var buttonBar = new FlexLayout
            {
                JustifyContent = FlexJustify.End,
                Children = { saveButton }
            };

            var scrollContent = new StackLayout
            {
                Children = { grid, buttonBar }
            };

            var mainLayout = new StackLayout
            {
                Spacing = 2,
                Children =
                {
                    steps,
                    new ScrollView { Content = scrollContent }
                }
            };
            AbsoluteLayout.SetLayoutFlags(mainLayout, AbsoluteLayoutFlags.All);
            AbsoluteLayout.SetLayoutBounds(mainLayout, new Rectangle(0, 0, 1, 1));

            var activityIndicator = new ActivityIndicator();
            activityIndicator.SetBinding(ActivityIndicator.IsRunningProperty, "IsBusy");
            var busyOverlay = new FlexLayout
            {
                JustifyContent = FlexJustify.Center,
                AlignContent = FlexAlignContent.Center,
                BackgroundColor = new Color(0, 0, 0, 0.3333333432674408),
                Children = { activityIndicator }
            };
            busyOverlay.SetBinding(IsVisibleProperty, "IsBusy");
            AbsoluteLayout.SetLayoutFlags(busyOverlay, AbsoluteLayoutFlags.All);
            AbsoluteLayout.SetLayoutBounds(busyOverlay, new Rectangle(0, 0, 1, 1));

            var rootLayout = new AbsoluteLayout
            {
                HorizontalOptions = LayoutOptions.FillAndExpand,
                VerticalOptions = LayoutOptions.FillAndExpand,
                BackgroundColor = Color.White
            };
            rootLayout.Children.Add(mainLayout);
            rootLayout.Children.Add(busyOverlay);

            Content = rootLayout;
        }

        private static T GetResource<T>(string key)
        {
            // Throws if the key is missing from the application resources. It also throws if the
            // stored value is not exactly T, which matters when unboxing a Color.
            return (T)Application.Current.Resources[key];
        }

        /// <summary>
        /// In the step bar, step 2.1 uses Secondary2, steps 1 and 2 use Secondary2Light and step 3
        /// uses Secondary2SuperLight.
        /// </summary>
        private static View CreateStep(string number, string text, string colorKey, string commandPath, bool bold)
        {
            var step = new StackLayout
            {
                BackgroundColor = GetResource<Color>(colorKey),
                Padding = new Thickness(20, 10),
                Orientation = StackOrientation.Horizontal
            };
            // Steps grow to share the bar width, while the separators keep their fixed 2-unit
            // width.
            FlexLayout.SetGrow(step, 1f);

            // A null path leaves the step not tappable; steps 2.1 and 3 pass null.
            if (commandPath != null)
            {
                var tapGesture = new TapGestureRecognizer();
                // The path has no source, so it resolves against the view model the step inherits
                // from the page, for example GoToFirstStepCommand.
                tapGesture.SetBinding(TapGestureRecognizer.CommandProperty, commandPath);
                step.GestureRecognizers.Add(tapGesture);
            }

            var numberLabel = new Label { Text = number, TextColor = Color.White };
            var textLabel = new Label { Text = text, TextColor = Color.White };

            // Only step 2.1 passes true, so it alone shows both labels bold at size 15.
            if (bold)
            {
                numberLabel.FontAttributes = FontAttributes.Bold;
                numberLabel.FontSize = 15;
                textLabel.FontAttributes = FontAttributes.Bold;
                textLabel.FontSize = 15;
            }

            step.Children.Add(numberLabel);
            step.Children.Add(textLabel);
            return step;
        }

        private static View CreateStepSeparator()
        {
            return new BoxView
            {
                WidthRequest = 2,
                BackgroundColor = Color.White
            };
        }

        private static View CreateReadOnlyField(string caption, string valuePath)
        {
            var captionLabel = new Label
            {
                Text = caption,
                Style = GetResource<Style>("MicroLabel")
            };
            var valueLabel = new Label();
            // With no binding source, the label reads valuePath from the inherited context, for
            // example UserTaskEquipment.EquipoNombre.
            valueLabel.SetBinding(Label.TextProperty, valuePath);

            return new StackLayout
            {
                Spacing = 2,
                Children = { captionLabel, valueLabel }
            };
        }

        private static SfTextInputLayout CreateInputLayout(string hint, View inputView)
        {
            var inputLayout = new SfTextInputLayout();
            // The hint is a local value, so it takes precedence over any hint setter in the
            // SFInput style applied next.
            inputLayout.SetValue(SfTextInputLayout.HintProperty, hint);
            inputLayout.Style = GetResource<Style>("SFInput");
            inputLayout.SetValue(SfTextInputLayout.InputViewProperty, inputView);
            return inputLayout;
        }

        /// <summary>
        /// For example, Precio gets a numeric keyboard and tab index 9 and is shown only while
        /// EquipmentFamily.Precio is true.
        /// </summary>
        private static View CreateEntryField(string visiblePath, string hint, string textPath, int tabIndex, bool numeric)
        {
            var entry = new Entry();
            // Numeric changes only the keyboard; the text is still bound as a string with no
            // parsing here.
            if (numeric)
            {
                entry.Keyboard = Keyboard.Numeric;
            }
            entry.SetBinding(Entry.TextProperty, textPath);
            entry.SetBinding(IsEnabledProperty, "TaskIsActive");
            entry.Style = GetResource<Style>("TextInput");
            entry.TabIndex = tabIndex;
            // Next moves focus along the TabIndex order, 4 through 10 in the readings column.
            entry.ReturnType = ReturnType.Next;

            var field = new StackLayout
            {
                Children = { CreateInputLayout(hint, entry) }
            };
            // The whole field is hidden when the family's flag at visiblePath is false.
            field.SetBinding(IsVisibleProperty, visiblePath);
            return field;
        }
    }
}
