/*
 * Shows a user task in tabs by wrapping it in a view model that becomes the binding context and
 * shares the page's navigation; the equipment tab receives that navigation on each appearance.
 */
using Xamarin.Forms;
using Xamarin.Forms.Xaml;
using Erp.ViewModels;
using Erp.Models;

namespace Erp.Views
{
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class UTDetailsTabbedPage : TabbedPage
    {
        internal UTDetailsTabbedViewModel ViewModel { get; private set; }

        public UTDetailsTabbedPage()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Chains to the parameterless constructor so the XAML is loaded before the view model is
        /// bound.
        /// </summary>
        public UTDetailsTabbedPage(UserTask userTask) : this()
        {
            ViewModel = new UTDetailsTabbedViewModel(userTask);
            ViewModel.Navigation = this.Navigation;
            BindingContext = ViewModel;
        }

        protected override void OnAppearing()
        {
            ViewModel.UTEquipmentsViewTab.Navigation = this.Navigation;
            base.OnAppearing();
        }
    }
}
