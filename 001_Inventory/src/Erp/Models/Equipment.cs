/*
 * Equipment is a record that arrives as JSON arrays through FromJson with the shared
 * Converter.Settings and is stored as a SQLite row keyed by Id. IdTemp carries a second, unique
 * identifier. GenerateIdTemp builds such an identifier on the device from the local clock, a fresh
 * GUID and the UserID of the running App. Although the class derives from ObservableObject, every
 * property is an auto-property, so none raises PropertyChanged.
 */
using MvvmHelpers;
using Newtonsoft.Json;
using SQLite;

namespace Erp.Models
{
    public partial class Equipment : ObservableObject
    {
        /// <summary>
        /// Unique makes sqlite-net put a unique index on IdTemp, so inserting a second row with the
        /// same non-null IdTemp fails. GenerateIdTemp is the shown source of fresh values.
        /// </summary>
        [Unique]
        [JsonProperty("IdTemp")]
        public string IdTemp { get; set; }

        [PrimaryKey]
        [JsonProperty("Id")]
        public int Id { get; set; }

        [JsonProperty("Nombre")]
        public string Nombre { get; set; }

        [JsonProperty("IdMarca")]
        public int? IdMarca { get; set; }

        [JsonProperty("MarcaNombre")]
        public string MarcaNombre { get; set; }

        [JsonProperty("IdModelo")]
        public int? IdModelo { get; set; }

        [JsonProperty("ModeloNombre")]
        public string ModeloNombre { get; set; }

        [JsonProperty("IdTipoEquipo")]
        public int? IdTipoEquipo { get; set; }

        [JsonProperty("TipoEquipoNombre")]
        public string TipoEquipoNombre { get; set; }

        [JsonProperty("NumeroSerie")]
        public string NumeroSerie { get; set; }

        /// <summary>
        /// The C# name is lower-case while the JSON key is Descripcion. The JSON mapping comes from
        /// the attribute, but code and the SQLite column both use descripcion.
        /// </summary>
        [JsonProperty("Descripcion")]
        public string descripcion { get; set; }

        [JsonProperty("IdCliente")]
        public int? IdCliente { get; set; }

        [JsonProperty("ClienteNombre")]
        public string ClienteNombre { get; set; }

        [JsonProperty("Tipo")]
        public string Tipo { get; set; }

        [JsonProperty("Inventario")]
        public string Inventario { get; set; }

        [JsonProperty("Departamento")]
        public string Departamento { get; set; }

        [JsonProperty("CodigoGeografico")]
        public string CodigoGeografico { get; set; }

        /// <summary>
        /// The four date fields go through the IsoDateTimeConverter in Converter.Settings, so an
        /// offset-less timestamp is read as UTC, and null stays null.
        /// </summary>
        [JsonProperty("FechaRevision")]
        public System.DateTime? FechaRevision { get; set; }

        [JsonProperty("FechaCaducidad")]
        public System.DateTime? FechaCaducidad { get; set; }

        [JsonProperty("FechaRetimbre")]
        public System.DateTime? FechaRetimbre { get; set; }

        [JsonProperty("FechaRecarga")]
        public System.DateTime? FechaRecarga { get; set; }

        [JsonProperty("IdEstadoEquipo")]
        public int? IdEstadoEquipo { get; set; }

        [JsonProperty("EstadoEquipoNombre")]
        public string EstadoEquipoNombre { get; set; }

        [JsonProperty("Vehiculo")]
        public string Vehiculo { get; set; }

        [JsonProperty("Kms")]
        public double? Kms { get; set; }

        [JsonProperty("Situacion")]
        public string Situacion { get; set; }

        [JsonProperty("Presion")]
        public double? Presion { get; set; }

        [JsonProperty("IntensidadBateria")]
        public double? IntensidadBateria { get; set; }

        [JsonProperty("Temperatura")]
        public double? Temperatura { get; set; }

        [JsonProperty("Caudal")]
        public double? Caudal { get; set; }

        [JsonProperty("RPM")]
        public double? RPM { get; set; }

        [JsonProperty("IdClienteZona")]
        public int? IdClienteZona { get; set; }

        [JsonProperty("ClienteZonaNombre")]
        public string ClienteZonaNombre { get; set; }

        [JsonProperty("ClienteZonaCodigo")]
        public string ClienteZonaCodigo { get; set; }

        [JsonProperty("ExtPeso")]
        public double? ExtPeso { get; set; }

        [JsonProperty("ExtPresion")]
        public double? ExtPresion { get; set; }

        [JsonProperty("BotiPeso")]
        public double? BotiPeso { get; set; }

        [JsonProperty("Foto")]
        public string Foto { get; set; }

        [JsonProperty("FotoNombre")]
        public string FotoNombre { get; set; }
    }

    public partial class Equipment
    {
        public static Equipment[] FromJson(string json) => JsonConvert.DeserializeObject<Equipment[]>(json, Converter.Settings);
        /// <summary>
        /// Precondition: Xamarin.Forms.Application.Current must be an App, because the as cast
        /// yields null otherwise and reading UserID then throws NullReferenceException.
        /// </summary>
        public static string GenerateIdTemp()
        {
            App app = Xamarin.Forms.Application.Current as App;
            // The result joins four parts with hyphens: E, DateTime.Now in the current culture's
            // default format, the GUID as 32 hex digits without hyphens, and UserID. For a UserID
            // of 7 the value ends in -7. The GUID is what keeps values distinct, while the
            // timestamp text changes with culture and is not meant to be parsed back.
            return "E-" + System.DateTime.Now.ToString() + "-" + System.Guid.NewGuid().ToString("N") + "-" + app.UserID;
        }
    }
}
