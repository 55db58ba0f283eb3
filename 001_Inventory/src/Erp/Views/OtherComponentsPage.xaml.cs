/*
 * Builds the page from compiled XAML and, when given a UserTask, creates a view model for that
 * task and binds the page to it.
 */
using Erp.Models;
using Erp.ViewModels;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;

namespace Erp.Views
{
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class OtherComponentsPage : ContentPage
    {
        internal OtherComponentsViewModel ViewModel { get; private set; }
        public OtherComponentsPage()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Chaining to this() runs InitializeComponent before BindingContext is set; the
        /// parameterless constructor leaves ViewModel null.
        /// </summary>
        public OtherComponentsPage(UserTask userTask) : this()
        {
            ViewModel = new OtherComponentsViewModel(userTask);
            BindingContext = ViewModel;
        }
    }
}
