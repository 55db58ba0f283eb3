/*
 * Provides fixed integer-to-label lookups for task states and a yes/no/not-applicable choice. Each
 * class fills a private dictionary once in its static constructor. It then exposes that dictionary
 * both directly and as a freshly copied list of pairs.
 */
using System.Collections.Generic;
using System.Linq;

namespace Erp.StaticData
{
    internal static class UserTaskState
    {
        static Dictionary<int, string> list = new Dictionary<int, string>();
        public static List<KeyValuePair<int, string>> List
        {
            get
            {
                // ToList builds a new list on every read, so callers may change it without
                // affecting the lookup.
                return list.ToList();
            }
        }
        /// <summary>
        /// Set to the same instance as list, so edits through it also show in later List copies.
        /// </summary>
        public static Dictionary<int, string> Dictionary { get; }

        static UserTaskState()
        {
            // Keys skip values such as 7 to 9 and 14, and keys 5 and 13 share one label; a
            // repeated key here would make Add throw during type initialization.
            list.Add(1, "Pendent Realitzar");
            list.Add(2, "Pendent Material");
            list.Add(3, "Sense asignar");
            list.Add(4, "Per Albaranar");
            list.Add(5, "Facturat");
            list.Add(6, "Pendent acceptar pressupost");
            list.Add(10, "No Acceptat");
            list.Add(11, "Acceptat");
            list.Add(12, "Pendent facturar");
            list.Add(13, "Facturat");
            list.Add(15, "Cliente ausente");
            list.Add(16, "Pendent instal·lació");
            Dictionary = list;
        }
    }

    internal static class YesNoNothing
    {
        static Dictionary<int, string> list = new Dictionary<int, string>();
        public static List<KeyValuePair<int, string>> List
        {
            get
            {
                return list.ToList();
            }
        }
        public static Dictionary<int, string> Dictionary { get; }

        static YesNoNothing()
        {
            list.Add(1, "Si");
            list.Add(0, "No");
            list.Add(2, "No aplica");
            Dictionary = list;
        }
    }
}
