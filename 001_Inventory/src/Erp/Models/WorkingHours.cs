/*
 * Holds a user's working-hours entry as an observable model stored in SQLite and read from JSON,
 * keyed locally by the auto-incremented IdApp. Every property stores through SetProperty and
 * notifies on change.
 */
using MvvmHelpers;
using Newtonsoft.Json;
using SQLite;

using System;

namespace Erp.Models
{
    public class WorkingHours : ObservableObject
    {
        private int? idApp;

        [PrimaryKey, AutoIncrement]
        [JsonProperty("IdApp")]
        public int? IdApp { get => idApp; set => SetProperty(ref idApp, value); }

        /// <summary>
        /// Id is nullable here, unlike in UserTaskHours, so a row can be stored with Id null.
        /// </summary>
        private int? id;

        [JsonProperty("Id")]
        public int? Id { get => id; set => SetProperty(ref id, value); }

        private int idUsuario;

        [JsonProperty("IdUsuario")]
        public int IdUsuario { get => idUsuario; set => SetProperty(ref idUsuario, value); }

        private double dinar;

        [JsonProperty("Dinar")]
        public double Dinar { get => dinar; set => SetProperty(ref dinar, value); }

        /// <summary>
        /// TotalHoras is stored as given and is not derived from HoraInicio and HoraFin; nothing in
        /// this class keeps the three in step.
        /// </summary>
        private double totalHoras;

        [JsonProperty("TotalHoras")]
        public double TotalHoras { get => totalHoras; set => SetProperty(ref totalHoras, value); }

        private string descripcion;

        [JsonProperty("Descripcion")]
        public string Descripcion { get => descripcion; set => SetProperty(ref descripcion, value); }

        private DateTime horaInicio;

        [JsonProperty("HoraInicio")]
        public DateTime HoraInicio { get => horaInicio; set => SetProperty(ref horaInicio, value); }

        /// <summary>
        /// HoraFin is non-nullable, so an unset end time is DateTime.MinValue rather than null, and
        /// subtracting HoraInicio from it gives a large negative TimeSpan.
        /// </summary>
        private DateTime horaFin;

        [JsonProperty("HoraFin")]
        public DateTime HoraFin { get => horaFin; set => SetProperty(ref horaFin, value); }

        private DateTime fechaInicio;

        [JsonProperty("FechaInicio")]
        public DateTime FechaInicio { get => fechaInicio; set => SetProperty(ref fechaInicio, value); }

        public static WorkingHours SingleFromJson(string json) => JsonConvert.DeserializeObject<WorkingHours>(json, Converter.Settings);

        public static WorkingHours[] FromJson(string json) => JsonConvert.DeserializeObject<WorkingHours[]>(json, Converter.Settings);
    }
}
