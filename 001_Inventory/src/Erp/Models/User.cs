/*
 * Holds a user record read from a JSON array, including its Password, with no SQLite attributes;
 * unlike LoggedUser, it maps Id from the Id key.
 */
namespace Erp.Models
{
    using Newtonsoft.Json;

    public class User
    {
        [JsonProperty("Password")] public string Password { get; set; }
        [JsonProperty("Email")] public string Email { get; set; }
        /// <summary>
        /// Properties typed object take whatever JSON value arrives, such as a number, a string or
        /// null, so callers must check the runtime type before converting.
        /// </summary>
        [JsonProperty("IdCliente")] public object IdCliente { get; set; }
        /// <summary>
        /// IdRol and IdIdioma are non-nullable long, so a missing value reads as 0.
        /// </summary>
        [JsonProperty("IdRol")] public long IdRol { get; set; }
        [JsonProperty("IdIdioma")] public long IdIdioma { get; set; }
        [JsonProperty("ClienteNombre")] public object ClienteNombre { get; set; }
        [JsonProperty("RolNombre")] public string RolNombre { get; set; }
        [JsonProperty("IdiomaNombre")] public string IdiomaNombre { get; set; }
        [JsonProperty("FechaAlta")] public string FechaAlta { get; set; }
        [JsonProperty("FechaBaja")] public object FechaBaja { get; set; }
        [JsonProperty("IdPersona")] public object IdPersona { get; set; }
        [JsonProperty("Codigo")] public string Codigo { get; set; }
        [JsonProperty("NombreCompleto")] public string NombreCompleto { get; set; }
        [JsonProperty("Firma")] public string Firma { get; set; }
        [JsonProperty("Id")] public int Id { get; set; }
        [JsonProperty("Nombre")] public string Nombre { get; set; }
        public static User[] FromJson(string json) => JsonConvert.DeserializeObject<User[]>(json, Converter.Settings);
    }
}
