using Xamarin.Forms;
using Xamarin.Forms.Xaml;

namespace ERP.Views
{
    /// <summary>
    /// Home after login: a menu over MainPageDetail, which is held in a NavigationPage so its tiles can push pages.
    /// </summary>
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class MainPage : FlyoutPage
    {
        public MainPage()
        {
            InitializeComponent();
        }
    }
}
