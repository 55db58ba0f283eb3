/*
 * Lets the user edit one task equipment item's type, brand and model through Syncfusion
 * autocomplete events that write into a shared view model. The constructor builds and binds that
 * view model, and each handler then updates its UserTaskEquipment. Picking a suggestion stores
 * both its name and Id. Typing free text stores the text and clears or resets the Id. Brand
 * changes also refill the model suggestions.
 */
using Erp.Models;
using Erp.ViewModels;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;

namespace Erp.Views
{
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class UTEquipmentDetailsPage : ContentPage
    {
        internal UTEquipmentDetailsViewModel ViewModel { get; private set; }
        public UTEquipmentDetailsPage(UserTaskEquipment userTaskEquipment, bool userTaskIsFinished, int idCliente, bool isEditModeOn)
            : this()
        {
            // The view model gets the task's finished state, client id and edit mode flag exactly
            // as passed in.
            ViewModel = new UTEquipmentDetailsViewModel(userTaskEquipment, userTaskIsFinished, idCliente, isEditModeOn);
            ViewModel.Navigation = this.Navigation;
            this.BindingContext = ViewModel;
        }
        protected override void OnAppearing()
        {
            base.OnAppearing();
            // Whenever BindingContext is set, ViewModel is re-read from it; a context of another
            // type leaves ViewModel null.
            if (ViewModel == null || BindingContext != null)
                ViewModel = this.BindingContext as UTEquipmentDetailsViewModel;
        }

        public void Handle_SelectionChanged_Type(object sender, Syncfusion.SfAutoComplete.XForms.SelectionChangedEventArgs e)
        {
            // AddedItems that is not an EquipmentType gives null, and the handler then changes
            // nothing.
            var selected = e.AddedItems as EquipmentType;
            if (selected == null) return;
            ViewModel.UserTaskEquipment.TipoEquipoNombre = selected.Nombre;
            ViewModel.UserTaskEquipment.IdTipoEquipo = selected.Id;
        }
        public void Handle_ValueChanged_Type(object sender, Syncfusion.SfAutoComplete.XForms.ValueChangedEventArgs e)
        {
            ViewModel.UserTaskEquipment.TipoEquipoNombre = e.Value;
            // Non-empty typed text keeps the previous IdTipoEquipo, unlike brand and model, which
            // reset their Id to 0.
            if (e.Value == "")
                ViewModel.UserTaskEquipment.IdTipoEquipo = null;
        }

        public void Handle_SelectionChanged_Brand(object sender, Syncfusion.SfAutoComplete.XForms.SelectionChangedEventArgs e)
        {
            var selected = e.AddedItems as Brand;
            if (selected == null) return;
            ViewModel.UserTaskEquipment.MarcaNombre = selected.Nombre;
            ViewModel.UserTaskEquipment.IdMarca = selected.Id;
            // Narrows the model suggestions to those returned for the chosen brand Id.
            ViewModel.Models.ReplaceRange(ViewModel.GetModels(selected.Id));
        }
        public void Handle_ValueChanged_Brand(object sender, Syncfusion.SfAutoComplete.XForms.ValueChangedEventArgs e)
        {
            ViewModel.UserTaskEquipment.MarcaNombre = e.Value;
            if (e.Value == "")
                ViewModel.UserTaskEquipment.IdMarca = null;
            else
                ViewModel.UserTaskEquipment.IdMarca = 0;
            // Typed brand text has no Id, so models are reloaded with a null brand.
            ViewModel.Models.ReplaceRange(ViewModel.GetModels(null));
        }

        public void Handle_SelectionChanged_Model(object sender, Syncfusion.SfAutoComplete.XForms.SelectionChangedEventArgs e)
        {
            var selected = e.AddedItems as Model;
            if (selected == null) return;
            ViewModel.UserTaskEquipment.ModeloNombre = selected.Nombre;
            ViewModel.UserTaskEquipment.IdModelo = selected.Id;
        }
        public void Handle_ValueChanged_Model(object sender, Syncfusion.SfAutoComplete.XForms.ValueChangedEventArgs e)
        {
            ViewModel.UserTaskEquipment.ModeloNombre = e.Value;
            // Empty text gives IdModelo null; for example "X100" typed by hand gives IdModelo 0.
            if (e.Value == "")
                ViewModel.UserTaskEquipment.IdModelo = null;
            else
                ViewModel.UserTaskEquipment.IdModelo = 0;
        }
    }
}
