// Stand-in for the Syncfusion.DataSource.Portable assembly: the grouping and sorting
// description that SfListView applies to its items.
using System.Collections.ObjectModel;

namespace Syncfusion.DataSource
{
    public enum LiveDataUpdateMode { Default, AllowDataShaping }

    public enum ListSortDirection { Ascending, Descending }

    public class GroupDescriptor
    {
        public string PropertyName { get; set; }
    }

    public class SortDescriptor
    {
        public string PropertyName { get; set; }
        public ListSortDirection Direction { get; set; }
    }

    /// <summary>
    /// It only holds the descriptors and groups, sorts or filters nothing, unlike Syncfusion's
    /// DataSource, which applies them.
    /// </summary>
    public class DataSource
    {
        public LiveDataUpdateMode LiveDataUpdateMode { get; set; }
        public ObservableCollection<GroupDescriptor> GroupDescriptors { get; } = new ObservableCollection<GroupDescriptor>();
        public ObservableCollection<SortDescriptor> SortDescriptors { get; } = new ObservableCollection<SortDescriptor>();
    }
}
