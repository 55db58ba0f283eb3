/*
 * Opens IncidenceDetailsPage for an incidence picked from a Xamarin.Forms ListView or a Syncfusion
 * SfListView, or without one from a button. After each list navigation the selection is cleared.
 */
using System;
using Erp.Models;
using SelectionChangedEventArgs = Xamarin.Forms.SelectedItemChangedEventArgs;
using Syncfusion.ListView.XForms;
using Xamarin.Forms.Xaml;

namespace Erp.Views
{
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class IncidencesPage : Xamarin.Forms.ContentPage
    {
        public IncidencesPage()
        {
            InitializeComponent();
        }

        async void ListView_ItemSelected(object sender, SelectionChangedEventArgs e)
        {
           

         var Incidence = e.SelectedItem as Incidence;
               

            // Clearing the selection below raises ItemSelected again with null, which returns
            // here.
            if (Incidence == null)
                return;


            
            await Navigation.PushAsync(new IncidenceDetailsPage(Incidence));

           

            // The cast assumes the handler is wired to a Xamarin.Forms ListView, and throws
            // otherwise.
            var listView = (Xamarin.Forms.ListView)sender;
            listView.SelectedItem = null;
        }
        async void ListView_ItemSelected2(object sender, ItemTappedEventArgs e)
        {



            var Incidence = e.ItemData as Incidence;


            if (Incidence == null)
                return;



            await Navigation.PushAsync(new IncidenceDetailsPage(Incidence));



            var listView = (SfListView)sender;
            listView.SelectedItem = null;
        }
        async void NewIncidence_Clicked(object sender, EventArgs e)
        {
            // Unlike the list handlers, no incidence is passed.
            await Navigation.PushAsync(new IncidenceDetailsPage());
        }
    }
}
