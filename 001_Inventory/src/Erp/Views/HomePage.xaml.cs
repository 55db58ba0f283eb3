/*
 * Shows a Xamarin.Forms page whose binding context is a new HomeViewModel each time the page
 * appears. Selecting a UserTask in either list, or invoking the active-task handler, pushes a
 * UTDetailsTabbedPage for that task.
 */
using System;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;
using Erp.ViewModels;
using Erp.Models;

namespace Erp.Views
{
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class HomePage : ContentPage
    {
        /// <summary>
        /// Null until the page first appears; GoToActiveUserTask reads it.
        /// </summary>
        internal HomeViewModel ViewModel { get; private set; }

        public HomePage()
        {
            InitializeComponent();
        }

        protected override void OnAppearing()
        {
            // A new instance on every appearance, so nothing held by an earlier view model carries
            // over.
            ViewModel = new HomeViewModel();
            BindingContext = ViewModel;

            base.OnAppearing();
        }


        async void ListView_ItemSelected(object sender, SelectedItemChangedEventArgs e)
        {
            // Clearing SelectedItem below raises this event again with null, which this type check
            // ignores.
            if (!(e.SelectedItem is UserTask item))
                return;

            // The selection is cleared only after navigation, so the same row can be selected
            // again later.
            await Navigation.PushAsync(new UTDetailsTabbedPage(item));

            //Deselect Item
            ((ListView)sender).SelectedItem = null;
        }

        async void ListView_ItemSelected2(object sender, Syncfusion.ListView.XForms.ItemTappedEventArgs e)
        {
            if (!(e.ItemData is UserTask item))
                return;

            await Navigation.PushAsync(new UTDetailsTabbedPage(item));

            //Deselect Item
            ((Syncfusion.ListView.XForms.SfListView)sender).SelectedItem = null;
        }

        async void GoToActiveUserTask(object sender, EventArgs e)
        {
            var item = ViewModel.UserTask;
            // With no active task, nothing happens.
            if (item == null)
                return;

            await Navigation.PushAsync(new UTDetailsTabbedPage(item));
        }
    }
}
