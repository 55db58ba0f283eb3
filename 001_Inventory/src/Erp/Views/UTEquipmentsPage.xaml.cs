/*
 * Code-behind for a page that lists a user task's equipment and builds a new equipment entry
 * through chained autocomplete pickers. The UserTask constructor creates the view model, gives it
 * this page's Navigation and binds it, and OnAppearing reloads ViewModel from BindingContext.
 * Tapping a list item opens a details page. Picking a family fills the type list, and picking a
 * type fills the equipment list, each step enabling the next picker. Free text typed for an
 * equipment gets a generated temporary id instead of a real one.
 */
using Syncfusion.ListView.XForms;
using Syncfusion.SfAutoComplete.XForms;
using System;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;

using Erp.Models;
using Erp.Services;
using Erp.ViewModels;

namespace Erp.Views
{
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class UTEquipmentsPage : ContentPage
    {
        internal UTEquipmentsViewModel ViewModel { get; private set; }

        public UTEquipmentsPage()
        {
            InitializeComponent();
            // ViewModel stays null after this constructor alone until OnAppearing copies it from
            // BindingContext.
            BindingContext = new UTEquipmentsViewModel();
        }

        public UTEquipmentsPage(UserTask userTask) : this()
        {
            ViewModel = new UTEquipmentsViewModel(userTask);
            ViewModel.Navigation = Navigation;
            BindingContext = ViewModel;
        }

        protected override void OnAppearing()
        {
            base.OnAppearing();

            // Whenever BindingContext is set, ViewModel is read again from it, so a context
            // assigned from outside wins; the cast gives null if the context is another type.
            if (ViewModel == null || BindingContext != null)
            {
                ViewModel = BindingContext as UTEquipmentsViewModel;
            }
        }

        private async void ListView_ItemSelected(System.Object sender, Syncfusion.ListView.XForms.ItemTappedEventArgs e)
        {
            if (!(e.ItemData is UserTaskEquipment tappedEquipment)) return;
            // An IdAccion of null or 0 makes the details page open in create mode.
            var createNewUTE = (tappedEquipment.IdAccion == 0 || tappedEquipment.IdAccion == null);

            await Navigation.PushAsync(new UTEquipmentDetailsPage(tappedEquipment, ViewModel.TaskIsFinished, (int)ViewModel.UserTask.IdCliente, createNewUTE));

            ((SfListView)sender).SelectedItem = null;
        }

        public void Handle_SelectionChanged_Family(object sender, Syncfusion.SfAutoComplete.XForms.SelectionChangedEventArgs e)
        {
            var selectedOption = e.AddedItems as EquipmentFamily;
            if (selectedOption == null) return;

            ViewModel.NewUserTaskEquipment.FamiliaTipoEquipoNombre = selectedOption.Nombre;
            ViewModel.NewUserTaskEquipment.IdFamiliaTipoEquipo = selectedOption.Id;
            // The type list is replaced with the chosen family's types before the type picker is
            // enabled.
            ViewModel.EquipmentTypes.ReplaceRange(ViewModel.GetEquipmentTypes(selectedOption.Id));
            ViewModel.EnableEquipmentTypeSelection = true;
            ViewModel.NewUTEFamilyError = false;
        }

        public void Handle_SelectionChanged_Type(object sender, Syncfusion.SfAutoComplete.XForms.SelectionChangedEventArgs e)
        {
            var selectedOption = e.AddedItems as EquipmentType;
            if (selectedOption == null) return;

            ViewModel.NewUserTaskEquipment.TipoEquipoNombre = selectedOption.Codigo;
            ViewModel.NewUserTaskEquipment.IdTipoEquipo = selectedOption.Id;
            // The equipment list is replaced with the chosen type's equipment before the equipment
            // picker is enabled.
            ViewModel.Equipments.ReplaceRange(ViewModel.GetEquipments(selectedOption.Id));
            ViewModel.EnableEquipmentSelection = true;
            ViewModel.NewUTETypeError = false;
        }

        public void Handle_ValueChanged_Type(object sender, Syncfusion.SfAutoComplete.XForms.ValueChangedEventArgs e)
        {
            ViewModel.NewUserTaskEquipment.TipoEquipoNombre = e.Value;
            // Clearing the type text drops the type id and locks the equipment picker. Any other
            // text keeps the picker enabled and leaves IdTipoEquipo as last selected.
            if (e.Value == "")
            {
                ViewModel.NewUserTaskEquipment.IdTipoEquipo = null;
                ViewModel.EnableEquipmentSelection = false;
            } else
            {
                ViewModel.EnableEquipmentSelection = true;
            }
        }

        public void Handle_SelectionChanged_Equipment(object sender, Syncfusion.SfAutoComplete.XForms.SelectionChangedEventArgs e)
        {
            var selectedOption = e.AddedItems as Equipment;
            if (selectedOption == null) return;

            ViewModel.NewUserTaskEquipment.EquipoNombre = selectedOption.Nombre;
            ViewModel.NewUserTaskEquipment.IdEquipo = selectedOption.Id;
            // An equipment chosen from the list has a real id, so any temporary id is cleared.
            ViewModel.NewUserTaskEquipment.IdTempEquipo = null;

            ViewModel.LoadEquipmentData(selectedOption.Id); ;
        }

        public void Handle_ValueChanged_Equipment(object sender, Syncfusion.SfAutoComplete.XForms.ValueChangedEventArgs e)
        {
            ViewModel.NewUserTaskEquipment.EquipoNombre = e.Value;
            // Empty text clears both ids. Non-empty text sets IdEquipo to 0 and generates a new
            // IdTempEquipo on every keystroke.
            if (e.Value == "")
            {
                ViewModel.NewUserTaskEquipment.IdEquipo = null;
                ViewModel.NewUserTaskEquipment.IdTempEquipo = null;
            } else
            {
                ViewModel.NewUserTaskEquipment.IdEquipo = 0;
                ViewModel.NewUserTaskEquipment.IdTempEquipo = Equipment.GenerateIdTemp();
            }
        }
    }
}
