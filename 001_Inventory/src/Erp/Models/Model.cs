/*
 * Describes a model linked by id and name to a Marca and a TipoEquipo, stored as a SQLite row
 * keyed by Id and read from a JSON array by FromJson.
 */
namespace Erp.Models
{
    using Newtonsoft.Json;
    using SQLite;

    public class Model
    {
        [JsonProperty("Nombre")] public string Nombre { get; set; }
        [JsonProperty("IdMarca")] public int IdMarca { get; set; }
        [JsonProperty("MarcaNombre")] public string MarcaNombre { get; set; }
        [JsonProperty("IdTipoEquipo")] public int? IdTipoEquipo { get; set; }
        [JsonProperty("TipoEquipoNombre")] public string TipoEquipoNombre { get; set; }
        [PrimaryKey] [JsonProperty("Id")] public int Id { get; set; }
        public static Model[] FromJson(string json) => JsonConvert.DeserializeObject<Model[]>(json, Converter.Settings);
    }
}
