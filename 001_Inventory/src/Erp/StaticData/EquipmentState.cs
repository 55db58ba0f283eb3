using System.Collections.Generic;

using System.Linq;

namespace Erp.StaticData
{
    static class EquipmentState
    {
		// 1: Recargado
		// 2: Retimbrado
		// 3: Correcto
		// 4: Substituido
		// 5: Pendiente de revisión
		// 6: Pendiente de retimbre
		// 7: Pendiente de recarga
		// 8: Caducado / Obsoleto
		// 9: Instalado
		// 10: Pendiente de sustituir
		// 11: Pendiente de instalar
		// 12: Pendiente de reparar
		// 13: Pendiente de retirar
		// 14: Reparado
		// 15: Retirado

        #region Properties, getters and setters
        private static Dictionary<int, string> list;

		public static List<KeyValuePair<int, string>> List
        {
            get { return list.ToList(); }
        }

		public static Dictionary<int, string> Dictionary { get; }
		#endregion

		#region Constructor
		static EquipmentState()
		{
			list = new Dictionary<int, string>();
			list.Add(1, "Recargado");
			list.Add(2, "Retimbrado");
			list.Add(3, "Correcto");
			list.Add(4, "Substituido");
			list.Add(5, "Pendiente de revisión");
			list.Add(6, "Pendiente de retimbre");
			list.Add(7, "Pendiente de recarga");
			list.Add(8, "Caducado / Obsoleto");
			list.Add(9, "Instalado");
			list.Add(10, "Pendiente de sustituir");
			list.Add(11, "Pendiente de instalar");
			list.Add(12, "Pendiente de reparar");
			list.Add(13, "Pendiente de retirar");
			list.Add(14, "Reparado");
			list.Add(15, "Retirado");
			Dictionary = list;
		}
        #endregion
	}
}
