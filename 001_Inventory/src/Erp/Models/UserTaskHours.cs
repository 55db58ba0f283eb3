/*
 * Holds a user's hours on one task as an observable model that is stored in SQLite and read from
 * JSON, with IdApp as the auto-incremented local key. Every property stores through SetProperty
 * and notifies on change.
 */
using MvvmHelpers;
using Newtonsoft.Json;
using SQLite;

using System;

namespace Erp.Models
{
    public class UserTaskHours : ObservableObject
    {
        private int? idApp;

        [PrimaryKey, AutoIncrement]
        [JsonProperty("IdApp")]
        public int? IdApp { get => idApp; set => SetProperty(ref idApp, value); }

        private int id;

        [JsonProperty("Id")]
        public int Id { get => id; set => SetProperty(ref id, value); }

        private int idUsuario;

        [JsonProperty("IdUsuario")]
        public int IdUsuario { get => idUsuario; set => SetProperty(ref idUsuario, value); }

        private string usuarioNombre;

        [JsonProperty("UsuarioNombre")]
        public string UsuarioNombre { get => usuarioNombre; set => SetProperty(ref usuarioNombre, value); }

        private DateTime fecha;

        [JsonProperty("Fecha")]
        public DateTime Fecha { get => fecha; set => SetProperty(ref fecha, value); }

        private DateTime horaInicio;

        [JsonProperty("HoraInicio")]
        public DateTime HoraInicio { get => horaInicio; set => SetProperty(ref horaInicio, value); }

        private double? totalHoras;

        [JsonProperty("TotalHoras")]
        public double? TotalHoras { get => totalHoras; set => SetProperty(ref totalHoras, value); }

        /// <summary>
        /// HoraFin and TotalHoras are nullable while HoraInicio is not, so a record can carry a
        /// start with no end or total yet. A start time missing from the JSON stays at
        /// default(DateTime).
        /// </summary>
        private DateTime? horaFin;

        [JsonProperty("HoraFin")]
        public DateTime? HoraFin { get => horaFin; set => SetProperty(ref horaFin, value); }

        private int idTarea;

        [JsonProperty("IdTarea")]
        public int IdTarea { get => idTarea; set => SetProperty(ref idTarea, value); }

        public static UserTaskHours SingleFromJson(string json) => JsonConvert.DeserializeObject<UserTaskHours>(json, Converter.Settings);
        public static UserTaskHours[] FromJson(string json) => JsonConvert.DeserializeObject<UserTaskHours[]>(json, Converter.Settings);
    }
}
