using Erp.Models;
using Syncfusion.SfAutoComplete.XForms;
using Xamarin.Essentials;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;

using Erp.Views;
using Erp.ViewModels;

namespace Erp.Views
{
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class IncidenceDetailsPage : ContentPage
    {
        /// <summary>
        /// Stays null after the parameterless constructor; that page binds to the view model the
        /// XAML declares.
        /// </summary>
        internal IncidenceDetailsViewModel ViewModel { get; private set; }

        // Se utiliza para la vista de crear/añadir.
        public IncidenceDetailsPage()
        {
            InitializeComponent();
        }

        // Recibe la incidencia seleccionada en la pantalla anterior para mostrarla.
        public IncidenceDetailsPage(Incidence incidence) : this()
        {
            ViewModel = new IncidenceDetailsViewModel(incidence);
            // Replaces the XAML-declared view model that InitializeComponent set in this().
            BindingContext = ViewModel;
        }
    }
}
