/*
 * Gathers the JSON round trip for the model types. Serialize adds ToJson extension methods for
 * single objects and arrays, and Converter holds the one JsonSerializerSettings instance that
 * every ToJson here and every FromJson shown in the models pass to JsonConvert. Sharing the
 * settings keeps writing and reading symmetrical, so a date written by ToJson is read back by the
 * same converter. Any change to Settings therefore affects every model at once.
 */
namespace Erp.Models
{
    using System;
    using Newtonsoft.Json;

    /// <summary>
    /// Each member is an extension method, so callers write items.ToJson() or item.ToJson(). The
    /// array overload produces a JSON array and the single overload a JSON object. A null receiver
    /// serializes as the literal null.
    /// </summary>
    public static class Serialize
    {
        /// <summary>
        /// LoggedUser has only a single-object overload, with no array form here.
        /// </summary>
        public static string ToJson(this LoggedUser self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);

        public static string ToJson(this User[] self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);
        public static string ToJson(this User self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);

        public static string ToJson(this UserTask[] self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);
        public static string ToJson(this UserTask self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);

        public static string ToJson(this UserTaskEquipment[] self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);
        public static string ToJson(this UserTaskEquipment self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);

        public static string ToJson(this UserTaskComponent[] self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);
        public static string ToJson(this UserTaskComponent self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);

        public static string ToJson(this UserTaskHours[] self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);
        public static string ToJson(this UserTaskHours self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);

        public static string ToJson(this Equipment[] self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);
        public static string ToJson(this Equipment self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);

        public static string ToJson(this WorkingHours[] self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);
        public static string ToJson(this WorkingHours self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);

        public static string ToJson(this Survey[] self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);
        public static string ToJson(this Survey self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);

        public static string ToJson(this Question[] self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);
        public static string ToJson(this Question self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);

        public static string ToJson(this AnswerOption[] self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);
        public static string ToJson(this AnswerOption self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);

        public static string ToJson(this Answer[] self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);
        public static string ToJson(this Answer self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);


        public static string ToJson(this EquipmentFamily[] self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);
        public static string ToJson(this EquipmentFamily self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);

        public static string ToJson(this Incidence[] self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);
        public static string ToJson(this Incidence self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);

        public static string ToJson(this Model[] self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);
        public static string ToJson(this Model self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);

        public static string ToJson(this EquipmentState[] self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);
        public static string ToJson(this EquipmentState self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);

        public static string ToJson(this EquipmentType[] self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);
        public static string ToJson(this EquipmentType self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);

        public static string ToJson(this Zone[] self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);
        public static string ToJson(this Zone self) => JsonConvert.SerializeObject(self, Erp.Models.Converter.Settings);
    }

    /// <summary>
    /// Internal, so only code inside this assembly can reach the settings. Because Settings is one
    /// static instance shared by every call, adding to or removing from its Converters collection
    /// at runtime would change all reading and writing that uses it.
    /// </summary>
    internal static class Converter
    {
        /// <summary>
        /// MetadataPropertyHandling.Ignore stops Newtonsoft from treating $id, $ref or $type as
        /// metadata. DateParseHandling.None keeps date-like strings as plain strings while the
        /// reader parses, so only the IsoDateTimeConverter turns them into values for the DateTime?
        /// properties. With AssumeUniversal, a timestamp string that carries no offset is read as
        /// UTC rather than local time. When writing, the same converter emits ISO 8601 text.
        /// </summary>
        public static readonly JsonSerializerSettings Settings = new JsonSerializerSettings
        {
            MetadataPropertyHandling = MetadataPropertyHandling.Ignore,
            DateParseHandling = DateParseHandling.None,
            Converters =
            {
                new Newtonsoft.Json.Converters.IsoDateTimeConverter { DateTimeStyles = System.Globalization.DateTimeStyles.AssumeUniversal }
            }
        };
    }
}
