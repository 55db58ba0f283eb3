/*
 * Fills the flyout menu with four entries and turns a picked entry into navigation. Three entries
 * replace the detail area with a new navigation stack rooted at a fresh page. The fourth only
 * broadcasts a message and leaves the detail as it was. In every case the flyout then closes.
 */
using System.Collections.Generic;
using Erp.Models;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;

namespace Erp.Views
{
    /// <summary>
    /// The menu over the app's screens: Home (working hours, today's tasks), the task list and the
    /// incidences; Sincronizar goes back to the loading page to download the data again.
    /// </summary>
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class MainPage : FlyoutPage
    {
        public MainPage()
        {
            InitializeComponent();
            MenuItemsListView.ItemsSource = new List<HomeMenuItem>
            {
                new HomeMenuItem { Id = MenuItemType.Inicio, Title = "Inicio" },
                new HomeMenuItem { Id = MenuItemType.Tareas, Title = "Tareas" },
                new HomeMenuItem { Id = MenuItemType.Incidencias, Title = "Incidencias" },
                new HomeMenuItem { Id = MenuItemType.Sincronizar, Title = "Sincronizar" },
            };
        }

        public void NavigateTo(MenuItemType id)
        {
            switch (id)
            {
                case MenuItemType.Inicio:
                    // A new NavigationPage each time drops any pages pushed under the previous
                    // detail.
                    Detail = new NavigationPage(new HomePage());
                    break;
                case MenuItemType.Tareas:
                    Detail = new NavigationPage(new UserTasksPage());
                    break;
                case MenuItemType.Incidencias:
                    Detail = new NavigationPage(new IncidencesPage());
                    break;
                case MenuItemType.Sincronizar:
                    // Detail is left unchanged; the move to the loading page depends on whoever
                    // subscribes to this message.
                    MessagingCenter.Send<object>(this, App.EVENT_LAUNCH_LOADING_PAGE);
                    break;
            }
            // Runs for every id, including Sincronizar and any id with no case.
            IsPresented = false;
        }

        void MenuItemsListView_ItemSelected(object sender, SelectedItemChangedEventArgs e)
        {
            // Clearing the selection afterwards raises this event again with null, which this
            // check ignores.
            if (!(e.SelectedItem is HomeMenuItem item))
                return;
            // Navigation happens first; resetting the selection next lets the same entry fire when
            // tapped again.
            NavigateTo(item.Id);
            ((ListView)sender).SelectedItem = null;
        }
    }
}
