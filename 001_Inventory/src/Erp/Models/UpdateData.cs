/*
 * Keeps one row per table name, each holding the last update time recorded for it.
 */
using System;
using SQLite;

namespace Erp.Models
{
    public class UpdateData
    {
        [PrimaryKey, AutoIncrement]
        public int Id { get; set; }
        [Unique]
        public string TableName { get; set; }
        public DateTime LastUpdateDate { get; set; }
    }
}
