/*
 * Holds one equipment entry linked to a task, used both as a SQLite row and as a JSON object.
 * sqlite-net attributes make IdApp the auto-incremented primary key and give IdTemp a unique
 * index, while each JsonProperty pins the JSON key to the current property name. Most properties
 * store through ObservableObject.SetProperty, so bound views are told of changes. IdTemp,
 * IdTempEquipo, IdTempEquipoSub, IdTarea and Id are plain auto-properties and raise nothing. The
 * static helpers turn JSON into one object or an array using the shared Converter.Settings, and
 * GenerateIdTemp builds text keys shaped UTE-{time}-{guid}-{user}.
 */
using MvvmHelpers;
using Newtonsoft.Json;
using SQLite;
using System;
using Xamarin.Forms;

namespace Erp.Models
{
    /// <summary>
    /// SetProperty from MvvmHelpers compares the new value with the backing field and only writes
    /// it and raises PropertyChanged when they differ. Setting Latitud to 40.4 twice in a row
    /// therefore notifies once, and the second call returns false without touching the field.
    /// </summary>
    public class UserTaskEquipment : ObservableObject
    {
        /// <summary>
        /// Builds IdTemp from the clock, a new Guid and the user. DateTime.Now.ToString() uses the
        /// current culture's general format, which stops at whole seconds; the Guid keeps two ids
        /// made by the same user within one second apart. The text differs between device cultures.
        /// Throws NullReferenceException if Application.Current is not an App.
        /// </summary>
        public static string GenerateIdTemp() => string.Format("UTE-{0}-{1}-{2}", DateTime.Now.ToString(), Guid.NewGuid().ToString("N"), (Application.Current as App).UserID);

        /// <summary>
        /// The Unique attribute makes sqlite-net create a unique index on this column, so inserting
        /// a second row with the same IdTemp fails with a constraint error instead of adding a
        /// duplicate. Rows whose IdTemp is null are not blocked by it, because SQLite treats nulls
        /// as distinct in a unique index.
        /// </summary>
        [JsonProperty("IdTemp"), Unique]
        public string IdTemp { get; set; }

        /// <summary>
        /// Like IdTempEquipoSub, IdTarea and Id below, this has no backing field or SetProperty
        /// call, so assigning it after a view has bound to it leaves the view showing the old
        /// value.
        /// </summary>
        [JsonProperty("IdTempEquipo")]
        public string IdTempEquipo { get; set; }

        [JsonProperty("IdTempEquipoSub")]
        public string IdTempEquipoSub { get; set; }

        /// <summary>
        /// IdTarea and Id are non-nullable ints, unlike the other ids in this class. An entry with
        /// no value for them therefore holds 0 rather than null, both in SQLite and after
        /// deserializing JSON that omits the key.
        /// </summary>
        [JsonProperty("IdTarea")]
        public int IdTarea { get; set; }

        [JsonProperty("Id")]
        public int Id { get; set; }

        private int? idEquipo;

        /// <summary>
        /// IdEquipo and the other int? and double? properties map to nullable SQLite columns, so
        /// null means nothing was recorded and stays distinct from 0.
        /// </summary>
        [JsonProperty("IdEquipo")]
        public int? IdEquipo { get => idEquipo; set => SetProperty(ref idEquipo, value); }

        private double? latitud;

        [JsonProperty("Latitud")]
        public double? Latitud { get => latitud; set => SetProperty(ref latitud, value); }

        private double? longitud;

        [JsonProperty("Longitud")]
        public double? Longitud { get => longitud; set => SetProperty(ref longitud, value); }

        private string foto;

        [JsonProperty("Foto")]
        public string Foto { get => foto; set => SetProperty(ref foto, value); }

        private string fotoNombre;

        [JsonProperty("FotoNombre")]
        public string FotoNombre { get => fotoNombre; set => SetProperty(ref fotoNombre, value); }

        private string comentario;

        [JsonProperty("Comentario")]
        public string Comentario { get => comentario; set => SetProperty(ref comentario, value); }

        private int? correcto;

        [JsonProperty("Correcto")]
        public int? Correcto { get => correcto; set => SetProperty(ref correcto, value); }

        private int? nuevo;

        [JsonProperty("Nuevo")]
        public int? Nuevo { get => nuevo; set => SetProperty(ref nuevo, value); }

        private DateTime? fechaRetimbre;

        /// <summary>
        /// The four dates are nullable, so an unset date stays null in the object and in SQLite
        /// instead of becoming DateTime.MinValue as a plain DateTime would.
        /// </summary>
        [JsonProperty("FechaRetimbre")]
        public DateTime? FechaRetimbre { get => fechaRetimbre; set => SetProperty(ref fechaRetimbre, value); }

        private DateTime? fechaRecarga;

        [JsonProperty("FechaRecarga")]
        public DateTime? FechaRecarga { get => fechaRecarga; set => SetProperty(ref fechaRecarga, value); }

        private DateTime? fechaCaducidad;

        [JsonProperty("FechaCaducidad")]
        public DateTime? FechaCaducidad { get => fechaCaducidad; set => SetProperty(ref fechaCaducidad, value); }

        private DateTime? fechaRevision;

        [JsonProperty("FechaRevision")]
        public DateTime? FechaRevision { get => fechaRevision; set => SetProperty(ref fechaRevision, value); }

        private string equipoNombre;

        [JsonProperty("EquipoNombre")]
        public string EquipoNombre { get => equipoNombre; set => SetProperty(ref equipoNombre, value); }

        private string marcaNombre;

        [JsonProperty("MarcaNombre")]
        public string MarcaNombre { get => marcaNombre; set => SetProperty(ref marcaNombre, value); }

        private int? idMarca;

        [JsonProperty("IdMarca")]
        public int? IdMarca { get => idMarca; set => SetProperty(ref idMarca, value); }

        private string modeloNombre;

        [JsonProperty("ModeloNombre")]
        public string ModeloNombre { get => modeloNombre; set => SetProperty(ref modeloNombre, value); }

        private int? idModelo;

        [JsonProperty("IdModelo")]
        public int? IdModelo { get => idModelo; set => SetProperty(ref idModelo, value); }

        private string inventario;

        [JsonProperty("Inventario")]
        public string Inventario { get => inventario; set => SetProperty(ref inventario, value); }

        private string departamento;

        [JsonProperty("Departamento")]
        public string Departamento { get => departamento; set => SetProperty(ref departamento, value); }

        private string situacion;

        [JsonProperty("Situacion")]
        public string Situacion { get => situacion; set => SetProperty(ref situacion, value); }

        private int? idTipoEquipo;

        [JsonProperty("IdTipoEquipo")]
        public int? IdTipoEquipo { get => idTipoEquipo; set => SetProperty(ref idTipoEquipo, value); }

        private string tipoEquipoNombre;

        [JsonProperty("TipoEquipoNombre")]
        public string TipoEquipoNombre { get => tipoEquipoNombre; set => SetProperty(ref tipoEquipoNombre, value); }

        private int? idEstadoEquipo;

        [JsonProperty("IdEstadoEquipo")]
        public int? IdEstadoEquipo { get => idEstadoEquipo; set => SetProperty(ref idEstadoEquipo, value); }

        private string estadoEquipoNombre;

        [JsonProperty("EstadoEquipoNombre")]
        public string EstadoEquipoNombre { get => estadoEquipoNombre; set => SetProperty(ref estadoEquipoNombre, value); }

        private int? idEquipoSub;

        [JsonProperty("IdEquipoSub")]
        public int? IdEquipoSub { get => idEquipoSub; set => SetProperty(ref idEquipoSub, value); }

        private string equipoSubNombre;

        [JsonProperty("EquipoSubNombre")]
        public string EquipoSubNombre { get => equipoSubNombre; set => SetProperty(ref equipoSubNombre, value); }

        private double? precio;

        [JsonProperty("Precio")]
        public double? Precio { get => precio; set => SetProperty(ref precio, value); }

        private double? descuento;

        [JsonProperty("Descuento")]
        public double? Descuento { get => descuento; set => SetProperty(ref descuento, value); }

        private int? descuentoEnEuros;

        [JsonProperty("DescuentoEnEuros")]
        public int? DescuentoEnEuros { get => descuentoEnEuros; set => SetProperty(ref descuentoEnEuros, value); }

        private double? extPeso;

        [JsonProperty("ExtPeso")]
        public double? ExtPeso { get => extPeso; set => SetProperty(ref extPeso, value); }

        private double? extPresion;

        [JsonProperty("ExtPresion")]
        public double? ExtPresion { get => extPresion; set => SetProperty(ref extPresion, value); }

        private double? botiPeso;

        [JsonProperty("BotiPeso")]
        public double? BotiPeso { get => botiPeso; set => SetProperty(ref botiPeso, value); }

        private int? idFamiliaTipoEquipo;

        [JsonProperty("IdFamiliaTipoEquipo")]
        public int? IdFamiliaTipoEquipo { get => idFamiliaTipoEquipo; set => SetProperty(ref idFamiliaTipoEquipo, value); }

        private string familiaTipoEquipoNombre;

        [JsonProperty("FamiliaTipoEquipoNombre")]
        public string FamiliaTipoEquipoNombre { get => familiaTipoEquipoNombre; set => SetProperty(ref familiaTipoEquipoNombre, value); }

        private string urlFoto;

        [JsonProperty("UrlFoto")]
        public string UrlFoto { get => urlFoto; set => SetProperty(ref urlFoto, value); }

        private string vehiculo;

        [JsonProperty("Vehiculo")]
        public string Vehiculo { get => vehiculo; set => SetProperty(ref vehiculo, value); }

        private double? kms;

        [JsonProperty("Kms")]
        public double? Kms { get => kms; set => SetProperty(ref kms, value); }

        private double? presion;

        [JsonProperty("Presion")]
        public double? Presion { get => presion; set => SetProperty(ref presion, value); }

        private double? intensidadBateria;

        [JsonProperty("IntensidadBateria")]
        public double? IntensidadBateria { get => intensidadBateria; set => SetProperty(ref intensidadBateria, value); }

        private double? temperatura;

        [JsonProperty("Temperatura")]
        public double? Temperatura { get => temperatura; set => SetProperty(ref temperatura, value); }

        private double? caudal;

        [JsonProperty("Caudal")]
        public double? Caudal { get => caudal; set => SetProperty(ref caudal, value); }

        private double? rpm;

        /// <summary>
        /// The JSON key is upper-case RPM, exactly as the property is named. Newtonsoft falls back
        /// to a case-insensitive match when reading, but it writes the key exactly as given here.
        /// </summary>
        [JsonProperty("RPM")]
        public double? RPM { get => rpm; set => SetProperty(ref rpm, value); }

        private int? idClienteZona;

        [JsonProperty("IdClienteZona")]
        public int? IdClienteZona { get => idClienteZona; set => SetProperty(ref idClienteZona, value); }

        private string clienteZonaNombre;

        [JsonProperty("ClienteZonaNombre")]
        public string ClienteZonaNombre { get => clienteZonaNombre; set => SetProperty(ref clienteZonaNombre, value); }

        private string clienteZonaCodigo;

        [JsonProperty("ClienteZonaCodigo")]
        public string ClienteZonaCodigo { get => clienteZonaCodigo; set => SetProperty(ref clienteZonaCodigo, value); }

        private int? idApp;

        /// <summary>
        /// With AutoIncrement, sqlite-net leaves this column out of an insert so SQLite picks the
        /// value, then writes the new row id back into the property. Because it also carries
        /// JsonProperty, this local key is written to and read from JSON alongside Id.
        /// </summary>
        [PrimaryKey, AutoIncrement, JsonProperty("IdApp")]
        public int? IdApp { get => idApp; set => SetProperty(ref idApp, value); }

        private string nombre;

        [JsonProperty("Nombre")]
        public string Nombre { get => nombre; set => SetProperty(ref nombre, value); }

        private int? idInventario;

        [JsonProperty("IdInventario")]
        public int? IdInventario { get => idInventario; set => SetProperty(ref idInventario, value); }

        private int? idAccion;

        [JsonProperty("IdAccion")]
        public int? IdAccion { get => idAccion; set => SetProperty(ref idAccion, value); }

        private string accionNombre;

        [JsonProperty("AccionNombre")]
        public string AccionNombre { get => accionNombre; set => SetProperty(ref accionNombre, value); }

        /// <summary>
        /// Returns null when the text is the JSON literal null, and malformed text throws a
        /// JsonReaderException. Converter.Settings is shared by the helpers of every model here, so
        /// changing it changes how all of them read JSON.
        /// </summary>
        public static UserTaskEquipment SingleFromJson(string json) => JsonConvert.DeserializeObject<UserTaskEquipment>(json, Converter.Settings);

        /// <summary>
        /// Expects a JSON array at the top level. A single object there throws a
        /// JsonSerializationException rather than yielding a one-item array.
        /// </summary>
        public static UserTaskEquipment[] FromJson(string json) => JsonConvert.DeserializeObject<UserTaskEquipment[]>(json, Converter.Settings);

    }
}
