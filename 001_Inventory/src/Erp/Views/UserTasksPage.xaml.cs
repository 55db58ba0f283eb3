/*
 * Shows a list of user tasks and, when a row is tapped, opens a tabbed details page for that task
 * on the navigation stack.
 */
namespace Erp.Views {
    
    
    [global::Xamarin.Forms.Xaml.XamlCompilationAttribute(global::Xamarin.Forms.Xaml.XamlCompilationOptions.Compile)]
    public partial class UserTasksPage : global::Xamarin.Forms.ContentPage {
        
        internal global::Erp.ViewModels.UserTasksViewModel ViewModel
        {
            get;
            private set;
        }

        public UserTasksPage()
        {
            this.InitializeComponent();
        }
        
        protected override void OnAppearing() {
            base.OnAppearing();
        }
        
        /// <summary>
        /// Handles a tapped row, and ignores any row whose data is not a UserTask, so nothing is
        /// opened for it.
        /// </summary>
        private async void ListView_ItemSelected(object sender, global::Syncfusion.ListView.XForms.ItemTappedEventArgs e) {
            var selectedItem = e.ItemData as global::Erp.Models.UserTask;
            if (selectedItem == null)
                return;
            var page = new global::Erp.Views.UTDetailsTabbedPage(selectedItem);
            // The list's selection is cleared only after the push finishes, leaving no row
            // selected on the list.
            await this.Navigation.PushAsync(page);
            ((global::Syncfusion.ListView.XForms.SfListView)sender).SelectedItem = null;
        }
    }
}
