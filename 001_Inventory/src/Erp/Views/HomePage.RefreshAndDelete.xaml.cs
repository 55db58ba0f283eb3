/*
 * Builds the home screen, whose view model is created from the type string passed to the
 * constructor and used as the binding context. Reload and pull-to-refresh events run the view
 * model's load command. Deleting hands the list's selected item to the view model. Scrolling to
 * the end sets a flag that each pull-to-refresh clears. A header template builds a four-column
 * bold title row.
 */
using Erp.ViewModels;
using Erp.Views.CustomViews;
using System;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;

namespace Erp.Views
{
    [XamlCompilation(XamlCompilationOptions.Compile)]
	public partial class HomePage : ContentPage
    {
        HomeViewModel viewModel;
        string tipo = null;
        public HomePage (string tipo)
		{            
            this.tipo = tipo;
			InitializeComponent();
            // InitializeComponent runs first so the named controls exist before the bindings
            // resolve.
            viewModel = new HomeViewModel(tipo);
            BindingContext = viewModel;

        }

        protected override void OnAppearing()
        {
            base.OnAppearing();
            
        }

        private void OnReload(object sender, EventArgs e)
        {
            viewModel.LoadDataCommand.Execute(sender);
        }

        bool extraHeightAvailable = false;
        void OnScrollViewScrolled(object sender, ScrolledEventArgs e)
        {
            // Only the first time the bottom is reached is recorded; later scroll events skip the
            // size check.
            if (!extraHeightAvailable)
                if (scrollview.ScrollY + scrollview.Height >= scrollview.ContentSize.Height)
                {
                    extraHeightAvailable = true;
                }
        }

        private void OnPullToRequestRefresh(object sender, EventArgs e)
        {
            // Clears the busy flag, then runs the load through the binding context.
            viewModel.IsBusy = false;
            if (BindingContext is HomeViewModel ViewModel)
                ViewModel.LoadDataCommand.Execute(sender);
            // Reset so reaching the bottom after new data loads is detected again.
            extraHeightAvailable = false;
        }

        private async void OnDelete(object sender, EventArgs e)
        {
            var selectedItem = UserTasksListView.SelectedItem;
            if (selectedItem != null)
            {
                if (BindingContext is HomeViewModel mainViewModel)
                    bool.TryParse(await mainViewModel.ExecuteDeleteCommand(selectedItem), out bool isConfirmed);
            }            
            // Runs even when nothing is selected.
            UserTasksListView.ResetSwipeOffset();
        }

        private void OnPullToRefreshRequested(object sender, EventArgs e)
        {
        }

        private DataTemplate CreateHeaderTemplate()
        {
            return new DataTemplate(() =>
            {
                var grid = new Grid
                {
                    ColumnSpacing = 10,
                    Padding = new Thickness(16, 10),
                    HorizontalOptions = LayoutOptions.FillAndExpand
                };

                object background;
                // Looks in the page resources first, then the application's; if neither has the
                // key, the grid keeps its default background.
                if (Resources != null && Resources.TryGetValue("Secondary2Light", out background))
                    grid.BackgroundColor = (Color)background;
                else if (Application.Current != null && Application.Current.Resources.TryGetValue("Secondary2Light", out background))
                    grid.BackgroundColor = (Color)background;

                // Four equal star columns, one per header label below.
                for (int column = 0; column < 4; column++)
                    grid.ColumnDefinitions.Add(new ColumnDefinition { Width = new GridLength(1, GridUnitType.Star) });

                string[] headers = { "#", "Cliente", "Tipo", "Estado" };
                for (int column = 0; column < headers.Length; column++)
                {
                    var label = new Label
                    {
                        Text = headers[column],
                        FontAttributes = FontAttributes.Bold
                    };
                    Grid.SetColumn(label, column);
                    grid.Children.Add(label);
                }

                return grid;
            });
        }
    }

   
}
