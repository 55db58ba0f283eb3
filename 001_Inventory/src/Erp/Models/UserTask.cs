/*
 * Represents one task record that is read from JSON, stored in SQLite under Id, and bound to the
 * UI. It derives from ObservableObject: the properties a screen edits or watches have private
 * fields and set them through SetProperty, which stores the value and raises PropertyChanged only
 * when it differs, while the rest are plain auto-properties that never notify. FromJson builds the
 * task array from a JSON array using the same shared settings as the other models.
 */
using Newtonsoft.Json;
using SQLite;
using MvvmHelpers;

namespace Erp.Models
{
    using System;
    using Newtonsoft.Json;
    using Xamarin.Forms;
    using SQLite;

    public class UserTask : ObservableObject
    {
        /// <summary>
        /// Active has no JsonProperty, so Json.NET matches it by its own name; as a public get/set
        /// property it is also a column in the SQLite table.
        /// </summary>
        private bool active;
        public bool Active
        {
            get { return active; }
            set
            {
                SetProperty(ref active, value);
            }
        }
        private int? idApp;

        [JsonProperty("IdApp")]
        public int? IdApp
        {
            get { return idApp; }
            set
            {
                SetProperty(ref idApp, value);
                
            }
        }

        /// <summary>
        /// Id is the SQLite primary key and its backing field is declared after the property, which
        /// C# allows; assigning the same value again raises no notification because SetProperty
        /// compares first.
        /// </summary>
        [PrimaryKey]
        [JsonProperty("Id")]
        public int Id
        {
            get { return id; }
            set
            {
                SetProperty(ref id, value);
            }
        }
        private int id;

        /// <summary>
        /// Properties without a backing field do not notify, so changing Nombre, the ids or the
        /// dates in code will not update a bound view; to make one observable, give it a private
        /// field and route its setter through SetProperty as IdEstado does.
        /// </summary>
        [JsonProperty("Nombre")]
        public string Nombre { get; set; }

        [JsonProperty("IdFactura")]
        public int? IdFactura { get; set; }

        [JsonProperty("IdPresupuesto")]
        public int? IdPresupuesto { get; set; }

        [JsonProperty("IdAlbaran")]
        public int? IdAlbaran { get; set; }

        [JsonProperty("IdCliente")]
        public int? IdCliente { get; set; }

        [JsonProperty("IdClientePertenece")]
        public int? IdClientePertenece { get; set; }

        [JsonProperty("ClientePerteneceNombre")]
        public string ClientePerteneceNombre { get; set; }

        /// <summary>
        /// IdEstado is a non-nullable int, so a missing key leaves 0; EstadoNombre is a separate
        /// notifying field and is not derived from IdEstado here, so both must be set together to
        /// stay consistent.
        /// </summary>
        private int idEstado;

        [JsonProperty("IdEstado")]
        public int IdEstado
        {
            get { return idEstado; }
            set {SetProperty(ref idEstado, value); }
        }

        private int? numEquipos;
        [JsonProperty("NumEquipos")]
        public int? NumEquipos
        {
            get { return numEquipos; }
            set { SetProperty(ref numEquipos, value); }
        }

        /// <summary>
        /// The dates are DateTime?, so an absent or null value stays null; how the JSON text
        /// becomes a date depends on Converter.Settings.
        /// </summary>
        [JsonProperty("FechaEntrada")]
        public DateTime? FechaEntrada { get; set; }

        [JsonProperty("FechaFin")]
        public DateTime? FechaFin { get; set; }

        [JsonProperty("FechaProgramado")]
        public DateTime? FechaProgramado { get; set; }


        private string estadoNombre;
        [JsonProperty("EstadoNombre")]
        public string EstadoNombre
        {
            get { return estadoNombre; }
            set { SetProperty(ref estadoNombre, value); }
        }


        [JsonProperty("ClienteNombre")]
        public string ClienteNombre { get; set; }

        [JsonProperty("NumeroDocumento")]
        public long? NumeroDocumento { get; set; }

        [JsonProperty("IdSerieDocumento")]
        public int? IdSerieDocumento { get; set; }

        [JsonProperty("SerieDocumentoNombre")]
        public string SerieDocumentoNombre { get; set; }

        private string firma;
        [JsonProperty("Firma")]
        public string Firma
        {
            get { return firma; }
            set { SetProperty(ref firma, value); }
        }

        private string nombreFirma;
        [JsonProperty("NombreFirma")]
        public string NombreFirma
        {
            get { return nombreFirma; }
            set { SetProperty(ref nombreFirma, value); }
        }

        [JsonProperty("IdUsuario")]
        public int? IdUsuario { get; set; }

        [JsonProperty("UsuarioNombre")]
        public string UsuarioNombre { get; set; }

        [JsonProperty("IdTipoTarea")]
        public int? IdTipoTarea { get; set; }

        [JsonProperty("TipoTareaNombre")]
        public string TipoTareaNombre { get; set; }

        /// <summary>
        /// TotalHoras notifies on change, while the money fields below (the bases, Total,
        /// BaseImponible) are plain double? values stored as given and never derived from each
        /// other, so keeping Total consistent with the bases is up to the code that sets them.
        /// </summary>
        private double? totalHoras;
        [JsonProperty("TotalHoras")]
        public double? TotalHoras
        {
            get { return totalHoras; }
            set
            {
                SetProperty(ref totalHoras, value);
            }
        }


        [JsonProperty("IdTipoIva")]
        public int? IdTipoIva { get; set; }

        [JsonProperty("Iva")]
        public int? Iva { get; set; }

        [JsonProperty("BaseMantenimiento")]
        public double? BaseMantenimiento { get; set; }

        [JsonProperty("BaseInstalacion")]
        public double? BaseInstalacion { get; set; }

        [JsonProperty("BaseInventario")]
        public double? BaseInventario { get; set; }

        [JsonProperty("BasePresupuesto")]
        public double? BasePresupuesto { get; set; }

        [JsonProperty("Total")]
        public double? Total { get; set; }

        [JsonProperty("BaseImponible")]
        public double? BaseImponible { get; set; }

        /// <summary>
        /// The template ids and their names are separate notifying pairs; nothing here looks a name
        /// up from its id, so updating one without the other leaves them out of step.
        /// </summary>
        private int? idPlantilla;
        [JsonProperty("IdPlantilla")]
        public int? IdPlantilla
        {
            get { return idPlantilla; }
            set { SetProperty(ref idPlantilla, value); }
        }

        private string plantillaNombre;
        [JsonProperty("PlantillaNombre")]
        public string PlantillaNombre
        {
            get { return plantillaNombre; }
            set { SetProperty(ref plantillaNombre, value); }
        }

        private int? idPlantillaAlbaran;
        [JsonProperty("IdPlantillaAlbaran")]
        public int? IdPlantillaAlbaran
        {
            get { return idPlantillaAlbaran; }
            set { SetProperty(ref idPlantillaAlbaran, value); }
        }

        private string plantillaAlbaranNombre;
        [JsonProperty("PlantillaAlbaranNombre")]
        public string PlantillaAlbaranNombre
        {
            get { return plantillaAlbaranNombre; }
            set { SetProperty(ref plantillaAlbaranNombre, value); }
        }

        [JsonProperty("Periodo")]
        public int? Periodo { get; set; }

        [JsonProperty("PeriodoNombre")]
        public string PeriodoNombre { get; set; }

        [JsonProperty("CrearPresu")]
        public int? CrearPresu { get; set; }

        private string observaciones;
        [JsonProperty("Observaciones")]
        public string Observaciones
        {
            get { return observaciones; }
            set { SetProperty(ref observaciones, value); }
        }
        [JsonProperty("NumeroManual")]
        public int? NumeroManual { get; set; }

        [JsonProperty("Repetida")]
        public int? Repetida { get; set; }

        [JsonProperty("Enviado")]
        public int? Enviado { get; set; }

        [JsonProperty("Emitido")]
        public int? Emitido { get; set; }

        [JsonProperty("SuRef")]
        public string SuRef { get; set; }

        [JsonProperty("IdPoblacion")]
        public int? IdPoblacion { get; set; }

        [JsonProperty("IdProvincia")]
        public int? IdProvincia { get; set; }

        [JsonProperty("Direccion")]
        public string Direccion { get; set; }


        [JsonProperty("PoblacionNombre")]
        public string PoblacionNombre { get; set; }

        [JsonProperty("ProvinciaNombre")]
        public string ProvinciaNombre { get; set; }

        /// <summary>
        /// Each element of the JSON array becomes one UserTask; the notifying setters also run
        /// during parsing, but no handler is attached to a freshly created object yet.
        /// </summary>
        public static UserTask[] FromJson(string json)
        {
            return JsonConvert.DeserializeObject<UserTask[]>(json, Converter.Settings);
        }
    }
}
