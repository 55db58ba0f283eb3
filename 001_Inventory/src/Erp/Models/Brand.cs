/*
 * Brand is a flat record filled from JSON arrays by FromJson with the shared Converter.Settings
 * and stored as a SQLite row.
 */
namespace Erp.Models
{
    using System;
    using Newtonsoft.Json;
    using SQLite;

    public partial class Brand
    {
        [JsonProperty("Codigo")]
        public string Codigo { get; set; }

        [JsonProperty("Nombre")]
        public string Nombre { get; set; }

        [JsonProperty("IdPais")]
        public int? IdPais { get; set; }

        [JsonProperty("PaisNombre")]
        public string PaisNombre { get; set; }

        [JsonProperty("IdEntidad")]
        public int? IdEntidad { get; set; }

        [JsonProperty("EntidadNombre")]
        public string EntidadNombre { get; set; }

        /// <summary>
        /// The key comes straight from the incoming Id with no AutoIncrement, so that value alone
        /// decides row identity.
        /// </summary>
        [PrimaryKey]
        [JsonProperty("Id")]
        public int Id { get; set; }
    }

    public partial class Brand
    {
        public static Brand[] FromJson(string json) => JsonConvert.DeserializeObject<Brand[]>(json, Converter.Settings);
    }
}
