using ERP.Services;
using ERP.Views;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;

namespace ERP
{
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class App : Application
    {
        public App()
        {
            InitializeComponent();

            DependencyService.Register<MockDataStore>();

            MainPage = new NavigationPage(new LoginPage() { Title = "Login" });
        }

        /// <summary>
        /// Replaces the whole page stack, e.g. with MainPage after a successful login.
        /// </summary>
        public static void SetMainPage(Page page)
        {
            Current.MainPage = page;
        }
    }
}
