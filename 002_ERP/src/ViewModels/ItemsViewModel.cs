/*
 * Loads items from the data store into an observable list and adds items that NewItemPage
 * publishes. LoadItemsCommand runs ExecuteLoadItemsCommand, which skips if a load is already
 * running and swaps in the store's items with one range call.
 */
using System;
using System.Threading.Tasks;
using Xamarin.Forms;
using ERP.Models;
using ERP.Views;
using ERP.Helpers;

namespace ERP.ViewModels
{
    public class ItemsViewModel : BaseViewModel
    {
        public ObservableRangeCollection<Item> Items { get; set; }


        public Command LoadItemsCommand { get; set; }

        public ItemsViewModel()
        {
            Title = "Browse";
            Items = new ObservableRangeCollection<Item>();
            LoadItemsCommand = new Command(async () => await ExecuteLoadItemsCommand());

            // Each "AddItem" message from a NewItemPage adds the item to the shown list first and
            // then to the store.
            MessagingCenter.Subscribe<NewItemPage, Item>(this, "AddItem", async (obj, item) =>
            {
                Items.Add(item);
                await DataStore.AddItemAsync(item);
            });
        }

        async Task ExecuteLoadItemsCommand()
        {
            if (IsBusy)
                return;

            IsBusy = true;

            try
            {
                // The list is cleared before the await, so it stays empty while the store is read.
                // If the read fails, the list stays empty and an error alert message is sent.
                Items.Clear();
                var items = await DataStore.GetItemsAsync(true);
                Items.ReplaceRange(items);
            }
            catch (Exception ex)
            {
                MessagingCenter.Send<MessagingCenterAlert>(new MessagingCenterAlert { Title = "Error", Message = "Unable to load items.", Cancel = "OK" }, "message");
            }
            finally
            {
                // IsBusy is reset in finally so that a failed load does not block later ones.
                IsBusy = false;
            }
        }
    }
}
