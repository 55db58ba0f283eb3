/*
 * Holds one incidence as its JSON sends it and as a local SQLite row keeps it. Every property
 * stores its value in a private field and assigns through SetProperty, which raises
 * PropertyChanged only when the value actually changes, so bound views refresh on edits. Most
 * references arrive as an id plus its display name, both kept as sent with no lookup. The table
 * key is IdApp, assigned locally, while Id holds the value from the JSON.
 */
namespace Erp.Models
{
    using MvvmHelpers;
    using Newtonsoft.Json;
    using SQLite;
    using System;

    /// <summary>
    /// Deriving from ObservableObject supplies the SetProperty helper and the PropertyChanged event
    /// that every setter below relies on.
    /// </summary>
    public class Incidence : ObservableObject
    {
        private string nombre;
        [JsonProperty("Nombre")] public string Nombre { get => nombre; set => SetProperty(ref nombre, value); }

        private string descripcion;
        [JsonProperty("Descripcion")] public string Descripcion { get => descripcion; set => SetProperty(ref descripcion, value); }

        /// <summary>
        /// Nullable references and flags stay null when the JSON omits them or sends null, so
        /// readers must not assume a value is present.
        /// </summary>
        private int? idPersona;
        /// <summary>
        /// Each id and its name are set separately; changing IdPersona leaves PersonaNombre
        /// untouched, and the same holds for the other id and name pairs.
        /// </summary>
        [JsonProperty("IdPersona")] public int? IdPersona { get => idPersona; set => SetProperty(ref idPersona, value); }

        private string personaNombre;
        [JsonProperty("PersonaNombre")] public string PersonaNombre { get => personaNombre; set => SetProperty(ref personaNombre, value); }

        private int? idCliente;
        [JsonProperty("IdCliente")] public int? IdCliente { get => idCliente; set => SetProperty(ref idCliente, value); }

        private string clienteNombre;
        [JsonProperty("ClienteNombre")] public string ClienteNombre { get => clienteNombre; set => SetProperty(ref clienteNombre, value); }

        private int? idEntidad;
        [JsonProperty("IdEntidad")] public int? IdEntidad { get => idEntidad; set => SetProperty(ref idEntidad, value); }

        private string entidadNombre;
        [JsonProperty("EntidadNombre")] public string EntidadNombre { get => entidadNombre; set => SetProperty(ref entidadNombre, value); }

        private int? idUsuario;
        [JsonProperty("IdUsuario")] public int? IdUsuario { get => idUsuario; set => SetProperty(ref idUsuario, value); }

        private string usuarioNombre;
        [JsonProperty("UsuarioNombre")] public string UsuarioNombre { get => usuarioNombre; set => SetProperty(ref usuarioNombre, value); }

        private string causa;
        [JsonProperty("Causa")] public string Causa { get => causa; set => SetProperty(ref causa, value); }

        private string acciones;
        [JsonProperty("Acciones")] public string Acciones { get => acciones; set => SetProperty(ref acciones, value); }

        /// <summary>
        /// Fecha, FechaFinal and Plazo are nullable DateTime, so a missing date is null rather than
        /// DateTime.MinValue.
        /// </summary>
        private DateTime? fecha;
        [JsonProperty("Fecha")] public DateTime? Fecha { get => fecha; set => SetProperty(ref fecha, value); }

        /// <summary>
        /// Acabada, Correcto and the two authorization fields are int? values that the class does
        /// not constrain; any integer or null is accepted.
        /// </summary>
        private int? acabada;
        [JsonProperty("Acabada")] public int? Acabada { get => acabada; set => SetProperty(ref acabada, value); }

        private int? correcto;
        [JsonProperty("Correcto")] public int? Correcto { get => correcto; set => SetProperty(ref correcto, value); }

        private int? autorizadoGerente;
        [JsonProperty("AutorizadoGerente")] public int? AutorizadoGerente { get => autorizadoGerente; set => SetProperty(ref autorizadoGerente, value); }

        private int? autorizadoCalidad;
        [JsonProperty("AutorizadoCalidad")] public int? AutorizadoCalidad { get => autorizadoCalidad; set => SetProperty(ref autorizadoCalidad, value); }

        private int? idUsuarioCorrector;
        [JsonProperty("IdUsuarioCorrector")] public int? IdUsuarioCorrector { get => idUsuarioCorrector; set => SetProperty(ref idUsuarioCorrector, value); }

        private string usuarioCorrectorNombre;
        [JsonProperty("UsusarioCorrectorNombre")] public string UsusarioCorrectorNombre { get => usuarioCorrectorNombre; set => SetProperty(ref usuarioCorrectorNombre, value); }

        private DateTime? fechaFinal;
        [JsonProperty("FechaFinal")] public DateTime? FechaFinal { get => fechaFinal; set => SetProperty(ref fechaFinal, value); }

        private string pagina;
        [JsonProperty("Pagina")] public string Pagina { get => pagina; set => SetProperty(ref pagina, value); }

        private int? idElemento;
        [JsonProperty("IdElemento")] public int? IdElemento { get => idElemento; set => SetProperty(ref idElemento, value); }

        private int? idCategoriaConformidad;
        [JsonProperty("IdCategoriaConformidad")] public int? IdCategoriaConformidad { get => idCategoriaConformidad; set => SetProperty(ref idCategoriaConformidad, value); }

        private string categoriaConformidadNombre;
        [JsonProperty("CategoriaConformidadNombre")] public string CategoriaConformidadNombre { get => categoriaConformidadNombre; set => SetProperty(ref categoriaConformidadNombre, value); }

        private string resolucion;
        [JsonProperty("Resolucion")] public string Resolucion { get => resolucion; set => SetProperty(ref resolucion, value); }

        private int? necesitaAccion;
        [JsonProperty("NecesitaAccion")] public int? NecesitaAccion { get => necesitaAccion; set => SetProperty(ref necesitaAccion, value); }

        private DateTime? plazo;
        [JsonProperty("Plazo")] public DateTime? Plazo { get => plazo; set => SetProperty(ref plazo, value); }

        private string modificacionEstructura;
        [JsonProperty("ModificacionEstructura")] public string ModificacionEstructura { get => modificacionEstructura; set => SetProperty(ref modificacionEstructura, value); }

        private int? tipoConformidad;
        [JsonProperty("TipoConformidad")] public int? TipoConformidad { get => tipoConformidad; set => SetProperty(ref tipoConformidad, value); }

        private string tipoConformidadNombre;
        [JsonProperty("TipoConformidadNombre")] public string TipoConformidadNombre { get => tipoConformidadNombre; set => SetProperty(ref tipoConformidadNombre, value); }

        /// <summary>
        /// The JSON key is upper-case URL, unlike the property name.
        /// </summary>
        private string url;
        [JsonProperty("URL")] public string Url { get => url; set => SetProperty(ref url, value); }

        /// <summary>
        /// Coste is a double rather than a decimal, so amounts carry binary floating-point
        /// rounding.
        /// </summary>
        private double? coste;
        [JsonProperty("Coste")] public double? Coste { get => coste; set => SetProperty(ref coste, value); }

        /// <summary>
        /// Eficaz is text, not a numeric flag like Acabada, so any string in the JSON is kept as
        /// is.
        /// </summary>
        private string eficaz;
        [JsonProperty("Eficaz")] public string Eficaz { get => eficaz; set => SetProperty(ref eficaz, value); }

        private string observaciones;
        [JsonProperty("Observaciones")] public string Observaciones { get => observaciones; set => SetProperty(ref observaciones, value); }

        /// <summary>
        /// Id is not a key here: with no PrimaryKey or Unique attribute, several local rows may
        /// share one Id, and a record whose JSON lacks Id gets 0.
        /// </summary>
        private int id;
        [JsonProperty("Id")] public int Id { get => id; set => SetProperty(ref id, value); }

        private int idApp;
        /// <summary>
        /// IdApp is the table key; with AutoIncrement, sqlite-net's Insert leaves this column out,
        /// lets SQLite assign the next rowid and writes it back into this property, which raises
        /// PropertyChanged.
        /// </summary>
        [PrimaryKey, AutoIncrement] [JsonProperty("IdApp")] public int IdApp { get => idApp; set => SetProperty(ref idApp, value); }

        /// <summary>
        /// FromJson expects a JSON array at the top level and returns one Incidence per element,
        /// using the shared Converter.Settings; a single object at the top level fails to
        /// deserialize.
        /// </summary>
        public static Incidence[] FromJson(string json) => JsonConvert.DeserializeObject<Incidence[]>(json, Converter.Settings);
    }
}
