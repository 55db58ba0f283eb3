using System.Collections.Generic;

namespace HelperLib.Collections
{
    /// <summary>Row feeder of IDataTier.BulkExecute: fills the parameters of row i and returns false when there are no more rows.</summary>
    public delegate bool Func(int rowIndex, Dictionary<string, object> parameters);
}
