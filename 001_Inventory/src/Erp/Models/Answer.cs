/*
 * Answer is a record that is both deserialized from JSON and stored as a SQLite row, and
 * AnswerOption is a lighter record keyed by the Id its JSON carries. A few Answer properties go
 * through ObservableObject.SetProperty so bound views see their changes, while the rest are plain
 * auto-properties. Both types are built from JSON arrays with the shared Converter.Settings.
 */
namespace Erp.Models
{
    using System;
    using Newtonsoft.Json;
    using SQLite;
    using MvvmHelpers;

    public partial class Answer : ObservableObject
    {
        /// <summary>
        /// Backing fields like this one exist only for the properties that use SetProperty, which
        /// stores the new value and raises PropertyChanged for bound views.
        /// </summary>
        private int? _idApp;
        /// <summary>
        /// IdApp is the local SQLite key: with AutoIncrement, sqlite-net fills it in on insert. It
        /// still travels in JSON under IdApp, apart from Id.
        /// </summary>
        [PrimaryKey]
        [AutoIncrement]
        [JsonProperty("IdApp")]
        public int? IdApp
        {
            get { return this._idApp; }
            set {  SetProperty(ref this._idApp, value); }
        }

        private int? _id;
        [JsonProperty("Id")]

        public int? Id
        {
            get { return this._id; }
            set {  SetProperty(ref this._id, value); }
        }

        [JsonProperty("IdCuestionario")]
        public int? IdCuestionario { get; set; }

        [JsonProperty("NombreCuestionario")]
        public string NombreCuestionario { get; set; }

        /// <summary>
        /// Non-nullable ints such as this one become 0 when the JSON omits the property, and an
        /// explicit JSON null here makes Newtonsoft throw, unlike the int? members.
        /// </summary>
        [JsonProperty("IdCuestionarioPreguntas")]
        public int IdCuestionarioPreguntas { get; set; }

        [JsonProperty("NombreCuestionarioPreguntas")]
        public string NombreCuestionarioPreguntas { get; set; }

        [JsonProperty("Fecha")]
        public DateTime? Fecha { get; set; }

        [JsonProperty("IdPiezaFase")]
        public int? IdPiezaFase { get; set; }

        [JsonProperty("NombrePiezaFase")]
        public string NombrePiezaFase { get; set; }

        private int? _idCuestionarioPreguntasTest;
        [JsonProperty("IdCuestionarioPreguntasTest")]
        public int? IdCuestionarioPreguntasTest
        {
            get { return this._idCuestionarioPreguntasTest; }
            set {   SetProperty(ref this._idCuestionarioPreguntasTest, value); }
        }

        [JsonProperty("NombreCuestionarioPreguntasTest")]
        public string NombreCuestionarioPreguntasTest { get; set; }

        /// <summary>
        /// Respuesta raises PropertyChanged through SetProperty, so a view bound to it sees each
        /// edit.
        /// </summary>
        private string _respuesta;
        [JsonProperty("Respuesta")]
        public string Respuesta
        {
            get { return this._respuesta; }
            set {  SetProperty(ref this._respuesta, value); }

        }

        [JsonProperty("Unidades")]
        public int? Unidades { get; set; }

        [JsonProperty("IdUsuario")]
        public int IdUsuario { get; set; }

        [JsonProperty("NombreUsuario")]
        public string NombreUsuario { get; set; }

        [JsonProperty("IdPieza")]
        public int? IdPieza { get; set; }

        [JsonProperty("NombrePieza")]
        public string NombrePieza { get; set; }

        [JsonProperty("IdTarea")]
        public int IdTarea { get; set; }

        [JsonProperty("IdTareaEquipo")]
        public int IdTareaEquipo { get; set; }

        [JsonProperty("Nombre")]
        public string Nombre { get; set; }
    }

    public partial class Answer
    {
        /// <summary>
        /// Expects a top-level JSON array, so a single object fails to deserialize. The literal
        /// null yields a null array rather than an empty one.
        /// </summary>
        public static Answer[] FromJson(string json) => JsonConvert.DeserializeObject<Answer[]>(json, Converter.Settings);
    }

    public partial class AnswerOption
    {
        /// <summary>
        /// Without AutoIncrement, the key is whatever Id the JSON carries, so two options sharing
        /// an Id collide on insert.
        /// </summary>
        [PrimaryKey]
        [JsonProperty("Id")]
        public int Id { get; set; }

        [JsonProperty("IdCuestionarioPreguntas")]
        public int IdCuestionarioPreguntas { get; set; }

        [JsonProperty("NombrePregunta")]
        public string NombrePregunta { get; set; }

        [JsonProperty("Respuesta")]
        public string Respuesta { get; set; }

        [JsonProperty("IdCuestionario")]
        public int? IdCuestionario { get; set; }

        [JsonProperty("Nombre")]
        public string Nombre { get; set; }
    }

    public partial class AnswerOption
    {
        public static AnswerOption[] FromJson(string json) => JsonConvert.DeserializeObject<AnswerOption[]>(json, Converter.Settings);
    }
}
