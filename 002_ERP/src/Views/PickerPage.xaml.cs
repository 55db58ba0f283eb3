/*
 * Offers a picker with two fixed search modes, and its handler either opens the PO number page or,
 * for the customer choice or no choice, pops back to the previous page.
 */
using ERP.Models;
using ERP.Services;
using System;
using System.Collections.ObjectModel;
using System.Threading.Tasks;
using Xamarin.Forms;

namespace ERP.Views
{
    public partial class PickerPage : ContentPage
    {
        const string customer = "Customer Name";
        const string po_num = "PO Number";
        public ObservableCollection<Salesorder> Salesorders = new ObservableCollection<Salesorder>();

        public PickerPage()
        {
            InitializeComponent();

            // Both entries go in at fixed positions, so customer name is index 0 and PO number is
            // index 1.
            picker.Items.Insert(0, customer);
            picker.Items.Insert(1, po_num);
        }

        public async void PickerPageAsync(Object sender, EventArgs e)
        {
            switch (picker.SelectedItem)
            {
                case po_num:
                    await Navigation.PushAsync(new PONumberPage());
                    return;
                case customer:
                    break;
            }

            // Reached for the customer choice and also when nothing is selected.
            await Navigation.PopAsync();
        }
    }
}
