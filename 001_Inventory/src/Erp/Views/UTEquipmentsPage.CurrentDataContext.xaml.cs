/*
 * Builds the equipment page from its compiled XAML, then sets the page's data binding source to
 * the view model that CurrentData exposes at construction.
 */
using Erp.Models.Enumerables;
using Erp.StaticData;
using Erp.ViewModels;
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
            InitializeComponent();
            BindingContext = CurrentData.UTEquipmentsViewModel;
        }
    }
}
