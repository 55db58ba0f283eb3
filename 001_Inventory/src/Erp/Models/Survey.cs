/*
 * Holds a survey's id, name and code as a SQLite row keyed by Id, read from a JSON array by
 * FromJson.
 */
namespace Erp.Models
{
    using Newtonsoft.Json;
    using SQLite;

    public class Survey
    {
        [PrimaryKey][JsonProperty("Id")] public int Id { get; set; }
        [JsonProperty("Nombre")] public string Nombre { get; set; }
        [JsonProperty("Codigo")] public string Codigo { get; set; }

        public static Survey[] FromJson(string json) => JsonConvert.DeserializeObject<Survey[]>(json, Converter.Settings);
    }
}
