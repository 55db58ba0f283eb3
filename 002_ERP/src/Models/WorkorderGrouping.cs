/*
 * An observable collection tagged with a read-only Key, for grouped lists. The constructor adds
 * the items to the inner Items list, so no change events fire while it is built.
 */
using System.Collections.ObjectModel;


using Xamarin.Forms;

namespace ERP.Models
{
    public class WorkorderGrouping<K, T> : ObservableCollection<T>
    {
        public K Key
        {
            get;
            private set;
        }

        public WorkorderGrouping(K key, System.Collections.Generic.IEnumerable<T> items)
        {
            Key = key;
            foreach (var item in items)
                this.Items.Add(item);
        }
    }
}
