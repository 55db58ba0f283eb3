/*
 * Builds the new-equipment form in code and copies the chosen catalogue entries into the page's
 * view model. LoadNewEquipmentTemplate stacks three searchable pickers, for family, type and
 * equipment, above Cancel and Add buttons. Each picker sits in an input layout whose error flag
 * comes from the view model. Every binding is by property name against the inherited
 * BindingContext, so the view model must expose those names. When a picker selects a
 * GetCatGenericListDTO, its handler writes that entry's Id and Nombre onto the view model's
 * NewUTEquipment.
 */
using Erp.ViewModels;
using Syncfusion.ListView.XForms;
using Syncfusion.SfAutoComplete.XForms;
using Syncfusion.XForms.TextInputLayout;
using System;
using System.Linq;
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
            // InitializeComponent loads the XAML half of this partial page, which supplies the
            // page-level Resources that FindStyle checks first.
            InitializeComponent();
        }

        /// <summary>
        /// Looks in the page's own resources first and falls back to the application-wide
        /// dictionary. The result is cast to Style, so the key must name a Style in whichever
        /// dictionary supplies it.
        /// </summary>
        Style FindStyle(string key)
        {
            if (Resources != null && Resources.TryGetValue(key, out var value))
                return (Style)value;
            return (Style)Application.Current.Resources[key];
        }

        /// <summary>
        /// The object return type matches the Func&lt;object&gt; that DataTemplate accepts, as with
        /// the item-template loaders used below. Every call builds a fresh set of controls and
        /// bindings.
        /// </summary>
        object LoadNewEquipmentTemplate()
        {
            // Contains mode offers entries whose display text includes the typed text anywhere,
            // and the first match is shown in bold.
            var familyAutoComplete = new SfAutoComplete
            {
                StyleId = "autoComplete1",
                TextHighlightMode = OccurrenceMode.FirstOccurrence,
                HighlightedTextFontAttributes = FontAttributes.Bold,
                SuggestionMode = SuggestionMode.Contains,
                DisplayMemberPath = "Nombre",
                Watermark = "Buscar",
                ItemTemplate = new DataTemplate(LoadEquipmentFamilyItemTemplate)
            };
            familyAutoComplete.SetBinding(SfAutoComplete.DataSourceProperty, "EquipmentFamilies");
            familyAutoComplete.SelectionChanged += Handle_SelectionChanged_Family;
            // The shown text is bound to the name on NewUserTaskEquipment, while the selection
            // handler writes to NewUTEquipment. Both must be kept in mind when changing either
            // side.
            familyAutoComplete.SetBinding(SfAutoComplete.TextProperty, "NewUserTaskEquipment.FamiliaTipoEquipoNombre");

            var familyInput = new SfTextInputLayout
            {
                Hint = "Familia de equipo",
                Style = FindStyle("SFInputWHelperText"),
                ErrorText = "Indique la família de equipo",
                InputView = familyAutoComplete
            };
            // ErrorText appears only while the view model's NewUTEFamilyError flag is true.
            familyInput.SetBinding(SfTextInputLayout.HasErrorProperty, "NewUTEFamilyError");

            // Types are searched and displayed by Codigo rather than Nombre, but the selection
            // handler still stores Nombre.
            var typeAutoComplete = new SfAutoComplete
            {
                StyleId = "autoComplete2",
                TextHighlightMode = OccurrenceMode.FirstOccurrence,
                HighlightedTextFontAttributes = FontAttributes.Bold,
                SuggestionMode = SuggestionMode.Contains,
                DisplayMemberPath = "Codigo",
                Watermark = "Buscar",
                ItemTemplate = new DataTemplate(LoadEquipmentTypeItemTemplate)
            };
            typeAutoComplete.SetBinding(SfAutoComplete.DataSourceProperty, "EquipmentTypes");
            typeAutoComplete.ValueChanged += Handle_ValueChanged_Type;
            typeAutoComplete.SelectionChanged += Handle_SelectionChanged_Type;
            // The view model can switch this picker off through EnableEquipmentTypeSelection.
            // Nothing in this page ties that to the family choice.
            typeAutoComplete.SetBinding(VisualElement.IsEnabledProperty, "EnableEquipmentTypeSelection");
            typeAutoComplete.SetBinding(SfAutoComplete.TextProperty, "NewUserTaskEquipment.TipoEquipoNombre");

            var typeInput = new SfTextInputLayout
            {
                Hint = "Tipo de equipo",
                Style = FindStyle("SFInputWHelperText"),
                ErrorText = "Indique el tipo de equipo",
                InputView = typeAutoComplete
            };
            typeInput.SetBinding(SfTextInputLayout.HasErrorProperty, "NewUTETypeError");

            var equipmentAutoComplete = new SfAutoComplete
            {
                StyleId = "autoComplete3",
                TextHighlightMode = OccurrenceMode.FirstOccurrence,
                HighlightedTextFontAttributes = FontAttributes.Bold,
                SuggestionMode = SuggestionMode.Contains,
                DisplayMemberPath = "Nombre",
                Watermark = "Buscar o añadir nuevo",
                ItemTemplate = new DataTemplate(LoadEquipmentItemTemplate)
            };
            equipmentAutoComplete.SetBinding(SfAutoComplete.DataSourceProperty, "Equipments");
            equipmentAutoComplete.ValueChanged += Handle_ValueChanged_Equipment;
            equipmentAutoComplete.SelectionChanged += Handle_SelectionChanged_Equipment;
            // The equipment picker has its own enable flag, EnableEquipmentSelection, set only by
            // the view model.
            equipmentAutoComplete.SetBinding(VisualElement.IsEnabledProperty, "EnableEquipmentSelection");
            equipmentAutoComplete.SetBinding(SfAutoComplete.TextProperty, "NewUserTaskEquipment.EquipoNombre");

            var equipmentInput = new SfTextInputLayout
            {
                Hint = "SN del equipo",
                Style = FindStyle("SFInputWHelperText"),
                ErrorText = "Indique el número de serie del equipo o un identificador propio",
                HelperText = "Si el equipo no tiene SN o no es visible, cree un identificador propio",
                InputView = equipmentAutoComplete
            };
            // The error here uses UTESerialNumberError, a different naming pattern from the two
            // flags above.
            equipmentInput.SetBinding(SfTextInputLayout.HasErrorProperty, "UTESerialNumberError");

            // Each input gets its own StackLayout with 2-unit spacing, kept in the order family,
            // type, equipment.
            var fields = new StackLayout();
            fields.Children.Add(new StackLayout { Spacing = 2d, Children = { familyInput } });
            fields.Children.Add(new StackLayout { Spacing = 2d, Children = { typeInput } });
            fields.Children.Add(new StackLayout { Spacing = 2d, Children = { equipmentInput } });

            var cancelButton = new Button
            {
                Style = FindStyle("BtnPrimaryOutline"),
                Margin = new Thickness(0d, 0d, 10d, 0d),
                Text = "Cancelar"
            };
            // The buttons only forward to ResetNewUTECommand and NewUTECommand. The page runs no
            // logic of its own when they are tapped.
            cancelButton.SetBinding(Button.CommandProperty, "ResetNewUTECommand");

            var addButton = new Button
            {
                Style = FindStyle("BtnPrimary"),
                Text = "Añadir"
            };
            addButton.SetBinding(Button.CommandProperty, "NewUTECommand");

            // FlexJustify.End pushes both buttons to the right edge, and Cancel's 10-unit right
            // margin separates it from Add.
            var buttons = new FlexLayout { JustifyContent = FlexJustify.End };
            buttons.Children.Add(cancelButton);
            buttons.Children.Add(addButton);

            var content = new StackLayout
            {
                Padding = new Thickness(20d),
                VerticalOptions = LayoutOptions.FillAndExpand
            };
            content.Children.Add(fields);
            content.Children.Add(buttons);
            return content;
        }

        /// <summary>
        /// Acts only when the new selection is a catalogue entry. Any other value, including null,
        /// leaves the view model unchanged.
        /// </summary>
        void Handle_SelectionChanged_Family(object sender, Syncfusion.SfAutoComplete.XForms.SelectionChangedEventArgs e)
        {
            if (e.Value is Models.GetCatGenericListDTO)
            {
                // This is a direct cast, so BindingContext must be a UTEquipmentsViewModel when a
                // selection happens, or the handler throws.
                var viewModel = (UTEquipmentsViewModel)BindingContext;
                viewModel.NewUTEquipment.IdFamiliaTipoEquipo = ((Models.GetCatGenericListDTO)e.Value).Id;
                viewModel.NewUTEquipment.FamiliaTipoEquipoNombre = ((Models.GetCatGenericListDTO)e.Value).Nombre;
            }
        }

        void Handle_ValueChanged_Type(object sender, Syncfusion.SfAutoComplete.XForms.ValueChangedEventArgs e)
        {

        }

        /// <summary>
        /// Same pattern as the family handler, storing the chosen type's Id and Nombre. The name is
        /// written even though this picker displays Codigo.
        /// </summary>
        void Handle_SelectionChanged_Type(object sender, Syncfusion.SfAutoComplete.XForms.SelectionChangedEventArgs e)
        {
            if (e.Value is Models.GetCatGenericListDTO)
            {
                var viewModel = (UTEquipmentsViewModel)BindingContext;
                viewModel.NewUTEquipment.IdTipoEquipo = ((Models.GetCatGenericListDTO)e.Value).Id;
                viewModel.NewUTEquipment.TipoEquipoNombre = ((Models.GetCatGenericListDTO)e.Value).Nombre;
            }
        }

        void Handle_ValueChanged_Equipment(object sender, Syncfusion.SfAutoComplete.XForms.ValueChangedEventArgs e)
        {

        }

        /// <summary>
        /// Same pattern again for the equipment picker. Only a selected catalogue entry sets
        /// IdEquipo, so text that matches no entry leaves it unchanged.
        /// </summary>
        void Handle_SelectionChanged_Equipment(object sender, Syncfusion.SfAutoComplete.XForms.SelectionChangedEventArgs e)
        {
            if (e.Value is Models.GetCatGenericListDTO)
            {
                var viewModel = (UTEquipmentsViewModel)BindingContext;
                viewModel.NewUTEquipment.IdEquipo = ((Models.GetCatGenericListDTO)e.Value).Id;
                viewModel.NewUTEquipment.EquipoNombre = ((Models.GetCatGenericListDTO)e.Value).Nombre;
            }
        }
    }
}
