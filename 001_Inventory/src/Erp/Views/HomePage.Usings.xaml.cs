using Syncfusion.Data.Extensions;
using Syncfusion.ListView.XForms;
using Xamarin.Essentials;
using Erp.ViewModels;
using Erp.Resources;
using Xamarin.Forms;
using Xamarin.Forms.Shapes;
using static Erp.ViewModels.OperacionesVentasViewModel.HomeViewModel;


using Xamarin.Forms.Internals;
using Xamarin.Forms.Xaml;
using Erp.ViewModels.SFViewModel;
using Erp.ViewModels.Base;
using Erp.Models;
using Erp.StaticData;

namespace Erp.Views
{
	[XamlCompilation(XamlCompilationOptions.Compile)]
	public partial class HomePage : ContentPage
    {
    }
}
