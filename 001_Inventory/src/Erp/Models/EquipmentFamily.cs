/*
 * Holds one equipment family record as read from JSON and stored as a SQLite row. A Newtonsoft
 * attribute pins each property's JSON key to its own name, and Id is the table's primary key. The
 * second partial part adds FromJson, which turns a JSON array of these records into an array using
 * the shared Converter.Settings.
 */
using Newtonsoft.Json;
using System;
using Xamarin.Essentials;
using SQLite;
using Erp.Models;

namespace Erp.Models
{
    public partial class EquipmentFamily
    {
        /// <summary>
        /// Each JsonProperty name fixes the JSON key, so renaming a property keeps the wire format
        /// but changes the SQLite column, which sqlite-net takes from the property name.
        /// </summary>
        [JsonProperty("Codigo")]
        public string Codigo { get; set; }

        /// <summary>
        /// Nullable, so a missing key leaves null, which a reader can tell apart from 0.
        /// </summary>
        [JsonProperty("IdCuestionario")]
        public int? IdCuestionario { get; set; }

        [JsonProperty("CuestionarioNombre")]
        public string CuestionarioNombre { get; set; }

        [JsonProperty("Nombre")]
        public string Nombre { get; set; }

        /// <summary>
        /// The six price fields are nullable doubles, so an absent price stays null instead of
        /// reading as a price of 0.
        /// </summary>
        [JsonProperty("PrecioRetimbre")]
        public double? PrecioRetimbre { get; set; }

        [JsonProperty("PrecioRecarga")]
        public double? PrecioRecarga { get; set; }

        [JsonProperty("PrecioMantenimientoMensual")]
        public double? PrecioMantenimientoMensual { get; set; }

        [JsonProperty("PrecioMantenimientoAnual")]
        public double? PrecioMantenimientoAnual { get; set; }

        [JsonProperty("PrecioMantenimientoTrimestral")]
        public double? PrecioMantenimientoTrimestral { get; set; }

        [JsonProperty("PrecioMantenimientoSemestral")]
        public double? PrecioMantenimientoSemestral { get; set; }

        [JsonProperty("DescripcionAnual")]
        public string DescripcionAnual { get; set; }

        [JsonProperty("DescripcionTrimestral")]
        public string DescripcionTrimestral { get; set; }

        [JsonProperty("DescripcionSemestral")]
        public string DescripcionSemestral { get; set; }

        [JsonProperty("DescripcionMensual")]
        public string DescripcionMensual { get; set; }

        /// <summary>
        /// Primary key of the SQLite table, so two records with the same Id can't both be stored in
        /// it.
        /// </summary>
        [PrimaryKey, JsonProperty("Id")]
        public int Id { get; set; }

        /// <summary>
        /// From here on most fields are plain int, so a key absent from the JSON leaves 0, and a 0
        /// can't be told apart from no value.
        /// </summary>
        [JsonProperty("Vehiculo")]
        public int Vehiculo { get; set; }

        [JsonProperty("Kms")]
        public int Kms { get; set; }

        [JsonProperty("FechaRetimbre")]
        public int FechaRetimbre { get; set; }

        [JsonProperty("FechaRecarga")]
        public int FechaRecarga { get; set; }

        [JsonProperty("ExtPeso")]
        public int ExtPeso { get; set; }

        [JsonProperty("ExtPresion")]
        public int ExtPresion { get; set; }

        [JsonProperty("BotiPeso")]
        public int BotiPeso { get; set; }

        [JsonProperty("IdClienteZona")]
        public int IdClienteZona { get; set; }

        [JsonProperty("Inventario")]
        public int Inventario { get; set; }

        [JsonProperty("Departamento")]
        public int Departamento { get; set; }

        [JsonProperty("Situacion")]
        public int Situacion { get; set; }

        [JsonProperty("Precio")]
        public int Precio { get; set; }

        [JsonProperty("Descuento")]
        public int Descuento { get; set; }

        [JsonProperty("DescuentoEnEuros")]
        public int DescuentoEnEuros { get; set; }

        [JsonProperty("AccionSubstituir")]
        public int AccionSubstituir { get; set; }

        [JsonProperty("AccionSubstituirTemp")]
        public int AccionSubstituirTemp { get; set; }

        [JsonProperty("AccionInstalar")]
        public int AccionInstalar { get; set; }

        [JsonProperty("AccionCorrecto")]
        public int AccionCorrecto { get; set; }

        [JsonProperty("AccionSubstituirNuevo")]
        public int AccionSubstituirNuevo { get; set; }

        [JsonProperty("AccionRecargado")]
        public int AccionRecargado { get; set; }

        [JsonProperty("AccionRetimbrado")]
        public int AccionRetimbrado { get; set; }

        [JsonProperty("Presion")]
        public int Presion { get; set; }

        [JsonProperty("IntensidadBateria")]
        public int IntensidadBateria { get; set; }

        /// <summary>
        /// The three year fields are nullable ints, so a year that was never sent stays null rather
        /// than 0.
        /// </summary>
        [JsonProperty("AnoCaducidad")]
        public int? AnoCaducidad { get; set; }

        [JsonProperty("AnoRevision")]
        public int? AnoRevision { get; set; }

        [JsonProperty("AnoRetimbre")]
        public int? AnoRetimbre { get; set; }

        [JsonProperty("Temperatura")]
        public int Temperatura { get; set; }

        [JsonProperty("Caudal")]
        public int Caudal { get; set; }

        [JsonProperty("RPM")]
        public int RPM { get; set; }
    }

    public partial class EquipmentFamily
    {
        /// <summary>
        /// Expects a JSON array at the top level, and the literal null gives back null rather than
        /// an empty array.
        /// </summary>
        public static EquipmentFamily[] FromJson(string json) => JsonConvert.DeserializeObject<EquipmentFamily[]>(json, Converter.Settings);
    }
}
