using Xamarin.Forms;
using Xamarin.Forms.Xaml;

namespace Erp.Views
{
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class LoadingPage : ContentPage
    {
        public LoadingPage()
        {
            // Builds the layout from the XAML; named controls stay null until this runs.
            this.InitializeComponent();
        }
    }
}
