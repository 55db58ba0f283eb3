/*
 * Holds a fixed lookup of incidence category codes 1 to 9 with their labels, filled once by the
 * static constructor. Dictionary exposes that same instance, whereas List copies its pairs into a
 * new list on each read.
 */
using System.Collections.Generic;

using System.Linq;

namespace Erp.StaticData
{
    static class IncidenceCategory
    {
		// 1: Manteniment intern
		// 2: Reparació/Serveis
		// 3: Reparació fora de temps
		// 4: Auditoria
		// 5: Interna
		// 6: Altres
		// 7: Informàtica
		// 8: ERP
		// 9: Client

        #region Properties, getters and setters
        private static Dictionary<int, string> list;

		public static List<KeyValuePair<int, string>> List
        {
            // Dictionary enumeration order is not specified, so callers should not rely on these
            // pairs coming back sorted by code.
            get { return list.ToList(); }
        }

		public static Dictionary<int, string> Dictionary { get; }
		#endregion

		#region Constructor
		static IncidenceCategory()
		{
			list = new Dictionary<int, string>();
			list.Add(1, "Manteniment intern");
			list.Add(2, "Reparació/Serveis");
			list.Add(3, "Reparació fora de temps");
			list.Add(4, "Auditoria");
			list.Add(5, "Interna");
			list.Add(6, "Altres");
			list.Add(7, "Informàtica");
			list.Add(8, "ERP");
			list.Add(9, "Client");
			Dictionary = list;
		}
        #endregion
	}
}
