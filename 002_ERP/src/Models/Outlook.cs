/*
 * Shapes an outlook report as a block of general part fields plus two string-to-string maps. The
 * keys of wwinfo and poinfo are whatever the response carries, since no fixed members are declared
 * for them.
 */
using System.Collections.Generic;

namespace ERP.Models
{
    public class Outlook
    {
        public OutlookGeneral generalinfo { get; set; }
        public Dictionary<string, string> wwinfo { get; set; }
        public Dictionary<string, string> poinfo { get; set; }
    }

    public class OutlookGeneral
        {
            public string crn { get; set; }
            public string colorval { get; set; }
            public string partnumber { get; set; }
            public string buffer { get; set; }
            public string wip { get; set; }
            public string postprocess { get; set; }
            public string fg { get; set; }
            public string grnbal { get; set; }
            public string crntype { get; set; }
        }
    
}
