/*
 * Holds a question row keyed by Id and linked to its questionnaire by IdCuestionario, read from a
 * JSON array by FromJson.
 */
namespace Erp.Models
{
    using Newtonsoft.Json;
    using SQLite;

    public class Question
    {
        [PrimaryKey] [JsonProperty("Id")] public int Id { get; set; }
        [JsonProperty("IdCuestionario")] public int? IdCuestionario { get; set; }
        [JsonProperty("NombreCuestionario")] public string NombreCuestionario { get; set; }
        [JsonProperty("Pregunta")] public string Pregunta { get; set; }
        /// <summary>
        /// SurveyItem branches on this value: types 3 and 7 store the chosen option's key, and
        /// types 3, 5, 7 and 8 take the chosen text as the answer; null matches none of them.
        /// </summary>
        [JsonProperty("IdTipoPregunta")] public int? IdTipoPregunta { get; set; }
        [JsonProperty("NombreTipoPregunta")] public string NombreTipoPregunta { get; set; }
        [JsonProperty("IdRespuestaCorrecta")] public int? IdRespuestaCorrecta { get; set; }
        [JsonProperty("NombreRespuestaCorrecta")] public string NombreRespuestaCorrecta { get; set; }
        [JsonProperty("Codigo")] public string Codigo { get; set; }
        [JsonProperty("Tipo")] public string Tipo { get; set; }
        [JsonProperty("Nombre")] public string Nombre { get; set; }

        public static Question[] FromJson(string json) => JsonConvert.DeserializeObject<Question[]>(json, Converter.Settings);
    }
}
