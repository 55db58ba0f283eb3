/*
 * Holds one user's profile and token, read by FromJson from a single JSON object rather than the
 * array the other models here use.
 */
namespace Erp.Models
{
    using MvvmHelpers;
    using Newtonsoft.Json;
    using System;
    
    public class LoggedUser : ObservableObject
    {
        private int id;
        /// <summary>
        /// Id reads the JSON key IdUsuario, not Id, so an Id field in the payload is not mapped to
        /// this property.
        /// </summary>
        [JsonProperty("IdUsuario")] public int Id { get => id; set => SetProperty(ref id, value); }

        private string email;
        [JsonProperty("Email")] public string Email { get => email; set => SetProperty(ref email, value); }

        private string nombreCompleto;
        [JsonProperty("NombreCompleto")] public string NombreCompleto { get => nombreCompleto; set => SetProperty(ref nombreCompleto, value); }

        private string firma;
        [JsonProperty("Firma")] public string Firma { get => firma; set => SetProperty(ref firma, value); }

        private string nombre;
        [JsonProperty("Nombre")] public string Nombre { get => nombre; set => SetProperty(ref nombre, value); }

        /// <summary>
        /// Token goes through SetProperty like the five properties above it, so a token assigned
        /// later notifies bound views.
        /// </summary>
        private string token;
        [JsonProperty("Token")] public string Token { get => token; set => SetProperty(ref token, value); }

        /// <summary>
        /// From here on the properties are plain auto-properties: changing them raises no
        /// PropertyChanged, so bindings to them show only the value present when they were first
        /// read.
        /// </summary>
        [JsonProperty("IdCliente")] public int? IdCliente { get; set; }
        [JsonProperty("IdRol")] public int? IdRol { get; set; }
        [JsonProperty("IdIdioma")] public int? IdIdioma { get; set; }
        [JsonProperty("ClienteNombre")] public string ClienteNombre { get; set; }
        [JsonProperty("RolNombre")] public string RolNombre { get; set; }
        [JsonProperty("IdiomaNombre")] public string IdiomaNombre { get; set; }
        [JsonProperty("FechaAlta")] public DateTime? FechaAlta { get; set; }
        [JsonProperty("FechaBaja")] public DateTime? FechaBaja { get; set; }
        [JsonProperty("IdPersona")] public int? IdPersona { get; set; }
        [JsonProperty("Codigo")] public string Codigo { get; set; }
        
        public static LoggedUser FromJson(string json) => JsonConvert.DeserializeObject<LoggedUser>(json, Converter.Settings);
    }
}
