/*
 * Describes a zone record read from JSON and cached in SQLite. It is keyed by the Id it receives
 * rather than by an auto-incremented local key, and it raises no change notifications.
 */
using Newtonsoft.Json;
using SQLite;

namespace Erp.Models
{
    public class Zone
    {
        [JsonProperty("Nombre")]
        public string Nombre { get; set; }

        /// <summary>
        /// Without AutoIncrement, sqlite-net inserts Id as given. Inserting two zones with the same
        /// Id fails on the primary key, while InsertOrReplace overwrites the earlier row.
        /// </summary>
        [PrimaryKey, JsonProperty("Id")]
        public int Id { get; set; }

        [JsonProperty("IdCliente")]
        public int? IdCliente { get; set; }

        [JsonProperty("ClienteNombre")]
        public string ClienteNombre { get; set; }

        [JsonProperty("Codigo")]
        public string Codigo { get; set; }

        [JsonProperty("IdClienteDepartamento")]
        public int? IdClienteDepartamento { get; set; }

        [JsonProperty("ClienteDepartamentoNombre")]
        public string ClienteDepartamentoNombre { get; set; }

        [JsonProperty("Plano")]
        public string Plano { get; set; }

        [JsonProperty("PlanoNombre")]
        public string PlanoNombre { get; set; }

        [JsonProperty("UrlPlano")]
        public string UrlPlano { get; set; }

        public static Zone[] FromJson(string json) => JsonConvert.DeserializeObject<Zone[]>(json, Converter.Settings);
    }
}
