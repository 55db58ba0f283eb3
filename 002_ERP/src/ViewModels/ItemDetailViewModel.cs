/*
 * Wraps one Item for a detail page, with Quantity starting at 1. A null item is allowed and leaves
 * Title null.
 */
using ERP.Models;

namespace ERP.ViewModels
{
    public class ItemDetailViewModel : BaseViewModel
    {
        public Item Item { get; set; }

        int quantity = 1;
        public int Quantity
        {
            get { return quantity; }
            set { SetProperty(ref quantity, value); }
        }

        public ItemDetailViewModel(Item item = null)
        {
            Title = item?.Text;
            Item = item;
        }
    }
}
