/*
 * Holds one record tied to a task through IdTarea, carrying quantity, cost, price, discount, VAT
 * and stock values, read from a JSON array and stored in SQLite under Id. Unlike the client model,
 * every property has a private backing field and sets it through SetProperty, so any change that
 * alters a value raises PropertyChanged for bound views.
 */
using Newtonsoft.Json;
using SQLite;
using MvvmHelpers;

namespace Erp.Models
{
    using System;
    using Newtonsoft.Json;
    using Xamarin.Forms;
    using SQLite;

    public class UserTaskComponent : ObservableObject
    {
        private int id;
        [PrimaryKey]
        [JsonProperty("Id")]
        public int Id
        {
            get { return id; }
            set
            {
                SetProperty(ref id, value);
            }
        }

        private string nombre;
        [JsonProperty("Nombre")]
        public string Nombre { get { return nombre; }
            set { SetProperty(ref nombre, value); } }

        private int idTarea;
        /// <summary>
        /// IdTarea is a non-nullable int, so a record whose JSON lacks it ends up with 0 rather
        /// than null.
        /// </summary>
        [JsonProperty("IdTarea")]
        public int IdTarea { get { return idTarea; } set { SetProperty(ref idTarea, value); } }

        private double? unidades;
        [JsonProperty("Unidades")]
        public double? Unidades { get { return unidades; } set { SetProperty(ref unidades, value); } }

        private int? idInventario;
        [JsonProperty("IdInventario")]
        public int? IdInventario { get { return idInventario; } set { SetProperty(ref idInventario, value); } }

        private string inventarioNombre;
        [JsonProperty("InventarioNombre")]
        public string InventarioNombre { get { return inventarioNombre; } set { SetProperty(ref inventarioNombre, value); } }

        private int? idTipoIva;
        [JsonProperty("IdTipoIva")]
        public int? IdTipoIva { get { return idTipoIva; } set { SetProperty(ref idTipoIva, value); } }

        /// <summary>
        /// DescuentoEnEuros is an int? while Descuento is a double?; the two are independent fields
        /// and nothing here converts one into the other.
        /// </summary>
        private int? descuentoEnEuros;
        [JsonProperty("DescuentoEnEuros")]
        public int? DescuentoEnEuros { get { return descuentoEnEuros; } set { SetProperty(ref descuentoEnEuros, value); } }

        private string codigo;
        [JsonProperty("Codigo")]
        public string Codigo { get { return codigo; } set { SetProperty(ref codigo, value); } }

        private string descripcion;
        [JsonProperty("Descripcion")]
        public  string Descripcion { get { return descripcion; }
            set { SetProperty(ref descripcion,value); } }

        private double? coste;
        [JsonProperty("Coste")]
        public double? Coste { get { return coste; } set { SetProperty(ref coste, value); } }

        private double? precio;
        [JsonProperty("Precio")]
        public double? Precio { get { return precio; } set { SetProperty(ref precio, value); } }

        private double? descuento;
        [JsonProperty("Descuento")]
        public double? Descuento { get { return descuento; } set { SetProperty(ref descuento, value); } }

        /// <summary>
        /// Total, Iva and TotalConIva are stored exactly as set; the class performs no arithmetic,
        /// so changing Precio, Unidades or Descuento neither recomputes them nor raises
        /// notifications for them.
        /// </summary>
        private double? total;
        [JsonProperty("Total")]
        public double? Total { get { return total; } set { SetProperty(ref total, value); } }

        private string numeroSerie;
        [JsonProperty("NumeroSerie")]
        public string NumeroSerie { get { return numeroSerie; } set { SetProperty(ref numeroSerie, value); } }

        private string numeroLote;
        [JsonProperty("NumeroLote")]
        public string NumeroLote { get { return numeroLote; } set { SetProperty(ref numeroLote, value); } }

        private string codigoIva;
        [JsonProperty("CodigoIva")]
        public string CodigoIva { get { return codigoIva; } set { SetProperty(ref codigoIva, value); } }

        private double? iva;
        [JsonProperty("Iva")]
        public double? Iva { get { return iva; } set { SetProperty(ref iva, value); } }

        private double? totalConIva;
        [JsonProperty("TotalConIva")]
        public double? TotalConIva { get { return totalConIva; } set { SetProperty(ref totalConIva, value); } }

        /// <summary>
        /// IdStock and StockNombre are independent notifying fields; the name is not resolved from
        /// the id here.
        /// </summary>
        private int? idStock;
        [JsonProperty("IdStock")]
        public int? IdStock { get { return idStock; } set { SetProperty(ref idStock, value); } }

        private string stockNombre;
        [JsonProperty("StockNombre")]
        public string StockNombre { get { return stockNombre; } set { SetProperty(ref stockNombre, value); } }

        /// <summary>
        /// Each array element becomes one UserTaskComponent using the shared Converter.Settings; a
        /// top-level JSON object instead of an array cannot be read into the array type.
        /// </summary>
        public static UserTaskComponent[] FromJson(string json)
        {
            return JsonConvert.DeserializeObject<UserTaskComponent[]>(json, Converter.Settings);
        }
    }
}
