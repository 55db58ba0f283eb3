/*
 * Company is a flat record that is deserialized from JSON and stored as a SQLite row keyed by Id.
 * It has two entry points, both using the shared Converter.Settings: FromJson for a JSON array and
 * SingleFromJson for a single object. No property raises change notifications, so a bound view
 * shows only the values present when it binds.
 */
namespace Erp.Models
{
    using System;
    using Newtonsoft.Json;
    using SQLite;

    public partial class Company
    {
        /// <summary>
        /// IdEmpresa is a separate nullable value from the Id key at the end of the class, and
        /// nothing here ties one to the other.
        /// </summary>
        [JsonProperty("IdEmpresa")]
        public int? IdEmpresa { get; set; }

        [JsonProperty("Nombre")]
        public string Nombre { get; set; }

        [JsonProperty("NombreFiscal")]
        public string NombreFiscal { get; set; }

        [JsonProperty("Direccion")]
        public string Direccion { get; set; }

        [JsonProperty("CodigoPostal")]
        public string CodigoPostal { get; set; }

        [JsonProperty("IdPoblacion")]
        public int? IdPoblacion { get; set; }

        [JsonProperty("IdProvincia")]
        public int? IdProvincia { get; set; }

        [JsonProperty("IdPais")]
        public int? IdPais { get; set; }

        [JsonProperty("Color")]
        public string Color { get; set; }

        /// <summary>
        /// Logo, FirmaSello, Icono and Cabecera are held as raw strings exactly as received, each
        /// with a Nombre string beside it. Nothing in this class parses them.
        /// </summary>
        [JsonProperty("Logo")]
        public string Logo { get; set; }

        [JsonProperty("LogoNombre")]
        public string LogoNombre { get; set; }

        /// <summary>
        /// Latitud and Longitud are nullable, so a missing or null coordinate stays null rather
        /// than becoming 0.
        /// </summary>
        [JsonProperty("Latitud")]
        public double? Latitud { get; set; }

        [JsonProperty("Longitud")]
        public double? Longitud { get; set; }

        [JsonProperty("CIF")]
        public string Cif { get; set; }

        [JsonProperty("TextoRegistro")]
        public string TextoRegistro { get; set; }

        [JsonProperty("FirmaSello")]
        public string FirmaSello { get; set; }

        [JsonProperty("FirmaSelloNombre")]
        public string FirmaSelloNombre { get; set; }

        [JsonProperty("DB")]
        public string Db { get; set; }

        [JsonProperty("Url")]
        public string Url { get; set; }

        [JsonProperty("Icono")]
        public string Icono { get; set; }

        [JsonProperty("IconoNombre")]
        public string IconoNombre { get; set; }

        [JsonProperty("Cabecera")]
        public string Cabecera { get; set; }

        [JsonProperty("CabeceraNombre")]
        public string CabeceraNombre { get; set; }

        [JsonProperty("Telefono1")]
        public string Telefono1 { get; set; }

        [JsonProperty("Telefono2")]
        public string Telefono2 { get; set; }

        [JsonProperty("Fax")]
        public string Fax { get; set; }

        [JsonProperty("TelefonoMovil")]
        public string TelefonoMovil { get; set; }

        [JsonProperty("FirmaMail")]
        public string FirmaMail { get; set; }

        [JsonProperty("Web")]
        public string Web { get; set; }

        [JsonProperty("RegistroRASIC")]
        public string RegistroRasic { get; set; }

        [PrimaryKey]
        [JsonProperty("Id")]
        public int Id { get; set; }

    }

    public partial class Company
    {
        /// <summary>
        /// Pick the method that matches the payload shape. An object passed to FromJson, or an
        /// array passed to SingleFromJson, makes Newtonsoft throw a JsonSerializationException.
        /// </summary>
        public static Company[] FromJson(string json) => JsonConvert.DeserializeObject<Company[]>(json, Converter.Settings);
        public static Company SingleFromJson(string json) => JsonConvert.DeserializeObject<Company>(json, Converter.Settings);
    }
}
