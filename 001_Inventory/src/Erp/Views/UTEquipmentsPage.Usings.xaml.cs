using Erp.Services;
using Xamarin.Forms;
using Xamarin.Essentials;
using Syncfusion.XForms.PopupLayout;
using Erp.Models;
using Xamarin.Forms.Xaml;

namespace Erp.Views
{ 
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class UTEquipmentsPage : ContentPage
    {
    }
}
