/*
 * Base model that raises property changes through ObservableObject and gives each new instance a
 * fresh GUID string as Id, which callers may overwrite.
 */
using System;

namespace ERP.Models
{
    public class BaseDataObject : Helpers.ObservableObject
    {
        public BaseDataObject()
        {
            Id = Guid.NewGuid().ToString();
        }

        public string Id { get; set; }
        public DateTimeOffset CreatedAt { get; set; }
        public DateTimeOffset UpdatedAt { get; set; }
        public string AzureVersion { get; set; }
    }
}
