/*
 * Holds one equipment state row, with Id as the SQLite primary key. FromJson reads a JSON array of
 * these rows using the shared Converter.Settings.
 */
using Newtonsoft.Json;
using System;
using Xamarin.Essentials;
using SQLite;

namespace Erp.Models
{
    public partial class EquipmentState
    {
        [PrimaryKey, JsonProperty("Id")]
        public int Id { get; set; }

        [JsonProperty("Nombre")]
        public string Nombre { get; set; }

        [JsonProperty("Codigo")]
        public string Codigo { get; set; }
    }
    public partial class EquipmentState
    {
        public static EquipmentState[] FromJson(string json) => JsonConvert.DeserializeObject<EquipmentState[]>(json, Converter.Settings);
    }
}
