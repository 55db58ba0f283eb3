/*
 * Code-behind for an equipment action page that builds its view model from a task equipment record
 * and turns autocomplete events into edits on that record. Picking a listed item copies its name
 * and id and clears the temporary id. Typing free text stores the text, sets the id to 0 and
 * assigns a generated temporary id. Clearing the text nulls both ids. Picking an equipment type
 * also reloads the equipment list for that type.
 */
using Erp.Models;
using Xamarin.Essentials;
using Erp.ViewModels;
using Syncfusion.SfAutoComplete.XForms;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;
using SelectionChangedEventArgs = Syncfusion.SfAutoComplete.XForms.SelectionChangedEventArgs;
using ValueChangedEventArgs = Syncfusion.SfAutoComplete.XForms.ValueChangedEventArgs;

namespace Erp.Views
{
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class UTEquipmentActionsPage : ContentPage
    {
        internal UTEquipmentActionsViewModel ViewModel { get; private set; }

        public UTEquipmentActionsPage()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Only this constructor creates a view model; the parameterless one leaves ViewModel null
        /// until OnAppearing reads it from BindingContext.
        /// </summary>
        public UTEquipmentActionsPage(UserTaskEquipment userTaskEquipment, 
                                        bool userTaskIsFinished, 
                                        UserClient client, 
                                        EquipmentFamily equipmentFamily, 
                                        bool isEditModeOn,
                                        UserTaskEquipment userTaskEquipmentOriginal)
                                        
            : this()
        {
            ViewModel = new UTEquipmentActionsViewModel(userTaskEquipment, userTaskIsFinished, client, equipmentFamily, isEditModeOn, userTaskEquipmentOriginal);
            ViewModel.Navigation = this.Navigation;

            BindingContext = ViewModel;
        }

        protected override void OnAppearing()
        {
            base.OnAppearing();
            // Whenever a BindingContext is present, ViewModel is reloaded from it; a context of
            // another type makes the `as` cast yield null.
            if (ViewModel == null || BindingContext != null)
            {
                ViewModel = BindingContext as UTEquipmentActionsViewModel;
            }
        }

        // Sustituir / Reposicion
        public void Handle_SelectionChanged_Equipment_ReplaceTemp(object sender, SelectionChangedEventArgs e)
        {
            // AddedItems is cast to a single Equipment; if the cast gives null, the record is left
            // untouched.
            var selectedEquipment = e.AddedItems as Equipment;
            if (selectedEquipment == null) return;
            ViewModel.UserTaskEquipment.EquipoSubNombre = selectedEquipment.Nombre;
            ViewModel.UserTaskEquipment.IdEquipoSub = selectedEquipment.Id;
            ViewModel.UserTaskEquipment.IdTempEquipoSub = null;
        }

        public void Handle_ValueChanged_Equipment_ReplaceTemp(object sender, ValueChangedEventArgs e)
        {            
            ViewModel.UserTaskEquipment.EquipoSubNombre = e.Value;
            // An empty value counts as clearing the field, so both the real and temporary
            // substitute ids are nulled.
            if (e.Value == "")
            {
                ViewModel.UserTaskEquipment.IdEquipoSub = null;
                ViewModel.UserTaskEquipment.IdTempEquipoSub = null;
                return;
            }
            else
            {
                // el equipo es nuevo!!
                ViewModel.UserTaskEquipment.IdEquipoSub = 0;
                // Each call replaces any earlier temporary id with a fresh one, so every edit of
                // the typed name gives a new id.
                ViewModel.UserTaskEquipment.IdTempEquipoSub = Equipment.GenerateIdTemp();
            }
        }

        // Reemplazo
        public void Handle_SelectionChanged_Type(object sender, SelectionChangedEventArgs e)
        {
            // The handler only acts while the control has focus, so selections that arrive while
            // it is unfocused change nothing.
            if ((sender as SfAutoComplete).IsFocused)
            {
                var selectedType = e.AddedItems as EquipmentType;
                if (selectedType == null) return;
                ViewModel.UserTaskEquipment.TipoEquipoNombre = selectedType.Codigo;
                ViewModel.UserTaskEquipment.IdTipoEquipo = selectedType.Id;
                // The equipment choices are swapped for those of the selected type, so the next
                // equipment pick is limited to that type.
                ViewModel.Equipments.ReplaceRange(ViewModel.GetEquipments(selectedType.Id));
            }            
        }

        public void Handle_ValueChanged_Type_Replace(object sender, ValueChangedEventArgs e)
        {
            // Only the type id is nulled here; the type name and the current equipment list stay
            // as they were.
            if ((sender as SfAutoComplete).IsFocused && e.Value == "")
            {
                ViewModel.UserTaskEquipment.IdTipoEquipo = null;
            }
        }

        // Reemplazo
        public void Handle_SelectionChanged_Equipment_Replace(object sender, SelectionChangedEventArgs e)
        {
            var selectedEquipment = e.AddedItems as Equipment;
            if (selectedEquipment == null) return;
            ViewModel.UserTaskEquipment.EquipoNombre = selectedEquipment.Nombre;
            ViewModel.UserTaskEquipment.IdEquipo = selectedEquipment.Id;
            ViewModel.UserTaskEquipment.IdTempEquipo = null;

            // Equipment data loads only after the id fields are set, and only for a listed item,
            // not for typed text.
            ViewModel.LoadEquipmentData(selectedEquipment.Id);
        }

        public void Handle_ValueChanged_Equipment_Replace(object sender, ValueChangedEventArgs e)
        {            
            ViewModel.UserTaskEquipment.EquipoNombre = e.Value;
            // This follows the same clear-or-new rules as the substitute handler, but writes to
            // the main equipment fields.
            if (e.Value == "")
            {
                ViewModel.UserTaskEquipment.IdEquipo = null;
                ViewModel.UserTaskEquipment.IdTempEquipo = null;
                return;
            }
            else
            {
                // el equipo es nuevo!!
                ViewModel.UserTaskEquipment.IdEquipo = 0;
                ViewModel.UserTaskEquipment.IdTempEquipo = Equipment.GenerateIdTemp();
            }
        }

    }
}
