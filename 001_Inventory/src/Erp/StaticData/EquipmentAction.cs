/*
 * Holds a fixed lookup of equipment action codes 0 to 9 with their Spanish labels, filled once by
 * the static constructor. Both public views read the same data: Dictionary hands out that one
 * instance itself, while List copies its pairs into a new list on every get, so changes made to a
 * returned list never reach the dictionary.
 */
using System.Collections.Generic;

using System.Linq;

namespace Erp.StaticData
{
    static class EquipmentAction
    {
        // 0: Sin acción
        // 1: Substituir tempralment
        // 2: Instalar
        // 3: Revisar
        // 4: Recargar
        // 5: Retimbrar
        // 6: Substituir per nou
        // 7: Substituir
        // 8: Retirar
        // 9: Reparar

        #region Properties, getters and setters
        private static Dictionary<int, string> list;

        public static List<KeyValuePair<int, string>> List
        {
            get { return list.ToList(); }
        }

        public static Dictionary<int, string> Dictionary { get; }
        #endregion

        #region Constructor
        static EquipmentAction()
        {
            list = new Dictionary<int, string>();
            list.Add(0, "Sin Acción");
            list.Add(1, "Substituir temporalmente");
            list.Add(2, "Instalar");
            list.Add(3, "Revisar");
            list.Add(4, "Recargar");
            list.Add(5, "Retimbrar");
            list.Add(6, "Substituir por nuevo");
            list.Add(7, "Substituir");
            list.Add(8, "Retirar");
            list.Add(9, "Reparar");
            Dictionary = list;
        }
        #endregion
    }
}
