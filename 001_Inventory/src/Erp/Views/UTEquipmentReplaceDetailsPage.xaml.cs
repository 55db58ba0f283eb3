/*
 * A Xamarin.Forms page for editing the brand and model of a replacement equipment record. The
 * parameterized constructor builds the view model and makes it the BindingContext. Syncfusion
 * autocomplete events then write the brand and model names and ids onto the view model's
 * UserTaskEquipment. Picking a brand reloads the model list for that brand id. Typing free text
 * stores the text, sets the id to null when empty or 0 otherwise, and, for brands, reloads models
 * with a null brand id.
 */
using Erp.Models;
using Erp.ViewModels;
using Xamarin.Essentials;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;
using Syncfusion.SfAutoComplete.XForms;

namespace Erp.Views
{
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class UTEquipmentReplaceDetailsPage : ContentPage
    {
        internal UTEquipmentReplaceDetailsViewModel ViewModel { get; private set; }

        /// <summary>
        /// This constructor leaves ViewModel null. The handlers below dereference it, so it must be
        /// set, for example by OnAppearing reading the BindingContext, before any event fires.
        /// </summary>
        public UTEquipmentReplaceDetailsPage()
        {
            InitializeComponent();
        }

        public UTEquipmentReplaceDetailsPage(UserTaskEquipment userTaskEquipment, bool userTaskIsFinished, int idCliente, EquipmentFamily equipmentFamily, bool isEditModeOn, UserTaskEquipment userTaskEquipmentOriginal) : this()
        {
            ViewModel = new UTEquipmentReplaceDetailsViewModel(userTaskEquipment, userTaskIsFinished, idCliente, equipmentFamily, isEditModeOn, userTaskEquipmentOriginal);
            ViewModel.Navigation = Navigation;

            BindingContext = ViewModel;
        }

        protected override void OnAppearing()
        {
            base.OnAppearing();
            // This also runs when ViewModel already exists but BindingContext is set. ViewModel
            // then follows the current BindingContext, and the `as` cast yields null if that
            // context is another type.
            if (ViewModel == null || BindingContext != null)
            {
                ViewModel = BindingContext as UTEquipmentReplaceDetailsViewModel;
            }
        }

        public void Handle_SelectionChanged_Brand(System.Object sender, Syncfusion.SfAutoComplete.XForms.SelectionChangedEventArgs e)
        {
            // A null or non-Brand item ends the handler without touching the record or the model
            // list.
            Brand brand = e.AddedItems as Brand;
            if (brand == null)
            {
                return;
            }
            ViewModel.UserTaskEquipment.MarcaNombre = brand.Nombre;
            ViewModel.UserTaskEquipment.IdMarca = brand.Id;

            // This swaps the bound model list for the models of the chosen brand, so model
            // suggestions match the selection.
            ViewModel.Models.ReplaceRange(ViewModel.GetModels(brand.Id));
        }

        public void Handle_ValueChanged_Brand(System.Object sender, Syncfusion.SfAutoComplete.XForms.ValueChangedEventArgs e)
        {
            ViewModel.UserTaskEquipment.MarcaNombre = e.Value;
            // An empty field clears the brand id to null. Any other typed text gets 0 rather than
            // null, so typed text is kept apart from an empty field.
            if (e.Value == "")
            {
                ViewModel.UserTaskEquipment.IdMarca = null;
            }
            else
            {
                ViewModel.UserTaskEquipment.IdMarca = 0;
            }

            ViewModel.Models.ReplaceRange(ViewModel.GetModels(null));
        }

        public void Handle_SelectionChanged_Model(System.Object sender, Syncfusion.SfAutoComplete.XForms.SelectionChangedEventArgs e)
        {
            Model model = e.AddedItems as Model;
            if (model == null)
            {
                return;
            }
            ViewModel.UserTaskEquipment.ModeloNombre = model.Nombre;
            ViewModel.UserTaskEquipment.IdModelo = model.Id;
        }

        public void Handle_ValueChanged_Model(System.Object sender, Syncfusion.SfAutoComplete.XForms.ValueChangedEventArgs e)
        {
            ViewModel.UserTaskEquipment.ModeloNombre = e.Value;
            // This follows the same null-or-0 rule as the brand text handler, but the model list
            // is left unchanged.
            if (e.Value == "")
            {
                ViewModel.UserTaskEquipment.IdModelo = null;
                return;
            }

            ViewModel.UserTaskEquipment.IdModelo = 0;
        }
    }
}
