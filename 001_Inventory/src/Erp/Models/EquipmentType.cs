/*
 * Describes an equipment type stored as a SQLite row keyed by Id, linking a questionnaire and a
 * family by id plus name; FromJson reads a JSON array of them with the shared Converter.Settings.
 */
namespace Erp.Models
{
    using Newtonsoft.Json;
    using SQLite;

    public class EquipmentType
    {
        [JsonProperty("Codigo")]
        public string Codigo { get; set; }

        [JsonProperty("Idiomas")]
        public string Idiomas { get; set; }

        [JsonProperty("Valor")]
        public decimal? Valor { get; set; }

        [JsonProperty("IdCuestionario")]
        public int? IdCuestionario { get; set; }

        [JsonProperty("NombreCuestionario")]
        public string NombreCuestionario { get; set; }

        [JsonProperty("IdFamiliaTipoEquipo")]
        public int? IdFamiliaTipoEquipo { get; set; }

        [JsonProperty("FamiliaTipoEquipoNombre")]
        public string FamiliaTipoEquipoNombre { get; set; }

        /// <summary>
        /// Id is the table key, so storing a second object with the same Id clashes with the
        /// existing row.
        /// </summary>
        [PrimaryKey]
        [JsonProperty("Id")]
        public int Id { get; set; }

        [JsonProperty("Nombre")]
        public string Nombre { get; set; }

        public static EquipmentType[] FromJson(string json) => JsonConvert.DeserializeObject<EquipmentType[]>(json, Converter.Settings);
    }
}
