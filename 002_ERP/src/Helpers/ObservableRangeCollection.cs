/*
 * Lets a bound list be refilled in one step, so views redraw once instead of once per item.
 */
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Collections.Specialized;
using System.ComponentModel;

namespace ERP.Helpers
{
    /// <summary>
    /// ObservableCollection whose ReplaceRange swaps all items and notifies once (a Reset).
    /// </summary>
    public class ObservableRangeCollection<T> : ObservableCollection<T>
    {
        public void ReplaceRange(IEnumerable<T> collection)
        {
            // Writing to Items skips the per-item events; the Count, indexer and single Reset
            // notices below stand in for all of them.
            CheckReentrancy();
            Items.Clear();
            foreach (var item in collection)
                Items.Add(item);

            OnPropertyChanged(new PropertyChangedEventArgs("Count"));
            OnPropertyChanged(new PropertyChangedEventArgs("Item[]"));
            OnCollectionChanged(new NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Reset));
        }
    }
}
