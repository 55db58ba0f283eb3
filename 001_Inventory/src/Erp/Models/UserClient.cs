/*
 * Holds one client record as a flat data object that Json.NET reads and the SQLite library stores
 * directly. FromJson turns a JSON array of clients into instances, and the same objects can be
 * kept in a local SQLite table keyed by Id. The class has no logic and no change notification, so
 * each field is a plain get/set property whose JSON key is fixed by its attribute string, not by
 * the C# name.
 */
using Newtonsoft.Json;

namespace Erp.Models
{
    using System;
    using Newtonsoft.Json;
    using Xamarin.Forms;
    using SQLite;

    /// <summary>
    /// Plain auto-properties raise no change notifications, so a view bound to an instance will not
    /// refresh when a value is set after binding; replace the object or add notification if a
    /// screen must react to edits.
    /// </summary>
    public class UserClient
    {
        /// <summary>
        /// Id is the SQLite primary key, so inserting two clients with the same Id conflicts, while
        /// an insert-or-replace overwrites the earlier row.
        /// </summary>
        [PrimaryKey]
        [JsonProperty("Id")]
        public int Id { get; set; }

        [JsonProperty("Codigo")]
        public string Codigo { get; set; }

        [JsonProperty("Nombre")]
        public string Nombre { get; set; }

        [JsonProperty("CIF")]
        public string Cif { get; set; }

        [JsonProperty("Telefono1")]
        public string Telefono1 { get; set; }

        [JsonProperty("Telefono2")]
        public string Telefono2 { get; set; }

        [JsonProperty("TelefonoMovil")]
        public string TelefonoMovil { get; set; }

        [JsonProperty("Fax")]
        public string Fax { get; set; }

        [JsonProperty("Email1")]
        public string Email1 { get; set; }

        [JsonProperty("Email2")]
        public string Email2 { get; set; }

        [JsonProperty("Web")]
        public string Web { get; set; }

        [JsonProperty("Foto")]
        public string Foto { get; set; }

        /// <summary>
        /// Reference ids that may be absent are int?, so a null in the JSON stays null;
        /// non-nullable ids such as IdPais and IdFormaPago fall back to 0 when the key is missing.
        /// </summary>
        [JsonProperty("IdClienteTipo")]
        public int? IdClienteTipo { get; set; }

        [JsonProperty("Direccion")]
        public string Direccion { get; set; }

        [JsonProperty("CodigoPostal")]
        public string CodigoPostal { get; set; }

        [JsonProperty("IdPoblacion")]
        public int? IdPoblacion { get; set; }

        [JsonProperty("IdProvincia")]
        public int? IdProvincia { get; set; }

        [JsonProperty("IdPais")]
        public int IdPais { get; set; }

        [JsonProperty("CuentaContable")]
        public string CuentaContable { get; set; }

        [JsonProperty("PoblacionNombre")]
        public string PoblacionNombre { get; set; }

        [JsonProperty("ProvinciaNombre")]
        public string ProvinciaNombre { get; set; }

        [JsonProperty("PaisNombre")]
        public string PaisNombre { get; set; }

        /// <summary>
        /// Activo, Bloqueado, Exportado and Sepa are ints rather than bools, matching numeric
        /// values in the data; a missing key leaves 0.
        /// </summary>
        [JsonProperty("Activo")]
        public int Activo { get; set; }

        [JsonProperty("Bloqueado")]
        public int Bloqueado { get; set; }

        [JsonProperty("IdFormaPago")]
        public int IdFormaPago { get; set; }

        [JsonProperty("Observaciones")]
        public string Observaciones { get; set; }

        [JsonProperty("CuentaBancaria")]
        public string CuentaBancaria { get; set; }

        [JsonProperty("CuentaTitular")]
        public string CuentaTitular { get; set; }

        [JsonProperty("SiglaNacion")]
        public string SiglaNacion { get; set; }

        [JsonProperty("Descripcion")]
        public string Descripcion { get; set; }

        [JsonProperty("Historia")]
        public string Historia { get; set; }

        [JsonProperty("NombreCompleto")]
        public string NombreCompleto { get; set; }

        [JsonProperty("NombreFiscal")]
        public string NombreFiscal { get; set; }

        [JsonProperty("Exportado")]
        public int Exportado { get; set; }

        [JsonProperty("Entidad")]
        public string Entidad { get; set; }

        [JsonProperty("DireccionLogistica")]
        public string DireccionLogistica { get; set; }

        [JsonProperty("CodigoPostalLogistica")]
        public string CodigoPostalLogistica { get; set; }

        [JsonProperty("IdPoblacionLogistica")]
        public int? IdPoblacionLogistica { get; set; }

        [JsonProperty("IdProvinciaLogistica")]
        public int? IdProvinciaLogistica { get; set; }

        [JsonProperty("IdPaisLogistica")]
        public int? IdPaisLogistica { get; set; }

        [JsonProperty("IdTarifa")]
        public int? IdTarifa { get; set; }

        [JsonProperty("IdTarifaFinal")]
        public int? IdTarifaFinal { get; set; }

        [JsonProperty("SEPA")]
        public int Sepa { get; set; }

        [JsonProperty("Swift")]
        public string Swift { get; set; }

        [JsonProperty("IdClientePertenece")]
        public int? IdClientePertenece { get; set; }

        [JsonProperty("ClientePerteneceNombre")]
        public string ClientePerteneceNombre { get; set; }

        [JsonProperty("Atencion")]
        public string Atencion { get; set; }

        /// <summary>
        /// Expects the text to hold a top-level JSON array; each element becomes one UserClient,
        /// and "[]" gives an empty array.
        /// </summary>
        public static UserClient[] FromJson(string json)
        {
            // Converter.Settings is shared with the UserTask and UserTaskComponent readers, so
            // changing it alters how all three models are parsed.
            return JsonConvert.DeserializeObject<UserClient[]>(json, Converter.Settings);
        }
    }
}
