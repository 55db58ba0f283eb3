using System;
using ERP.Models;
using Xamarin.Forms;
using Xamarin.Forms.Xaml;

namespace ERP.Views
{
    /// <summary>
    /// Form for a new sample item; Save hands it to ItemsViewModel under "AddItem".
    /// </summary>
    [XamlCompilation(XamlCompilationOptions.Compile)]
    public partial class NewItemPage : ContentPage
    {
        public Item Item { get; set; }

        public NewItemPage()
        {
            InitializeComponent();
            Item = new Item();
            BindingContext = this;
        }

        async void Save_Clicked(object sender, EventArgs e)
        {
            MessagingCenter.Send(this, "AddItem", Item);
            await Navigation.PopAsync();
        }
    }
}
