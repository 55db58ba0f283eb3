/*
 * Work order row deserialized from JSON, with quantities as doubles and dates as strings. color
 * turns the condition text into a display color. AlternateColor hands out alternating row
 * backgrounds from one counter shared by the whole type.
 */
using System.Runtime.CompilerServices;
using ERP.ViewModels;

namespace ERP.Models
{
    public class Workorder
    {
        public string wonum { get; set; }
        public string wotype { get; set; }
        public string name { get; set; }
        public string po_num { get; set; }
        public string po_date { get; set; }
        public string condition { get; set; }
        public string create_date { get; set; }
        public string descr { get; set; }
        public string initials { get; set; }

    

        public string sch_due_date { get; set; }

        public string actual_ship_date { get; set; }

        public string book_date { get; set; }


        public string revised_ship_date { get; set; }

        public string reorder { get; set; }

        public string bomnum { get; set; }

        public double qty { get; set; }
        public double po_qty { get; set; }
        public string grnnum { get; set; }

        public string woclassif { get; set; }

        public double original_qty { get; set; }

        public string mfg_id { get; set; }
        public string CIM_refnum { get; set; }
        public string fai { get; set; }
        public string treatment { get; set; }
        public string rm_spec { get; set; }
        public string rm_type { get; set; }
        public string color
        {

            get
            {
                // "Cancelled" and "WO Cancelled" both map to Red. A null or unlisted condition
                // gets the same value as "All", and matching is case-sensitive.
                switch (condition)
                {
                    case "Open": { return "Green"; }
                    case "Closed": { return "Blue"; }
                    case "All": { return "#000000"; }
                    case "Issued": { return "Yellow"; }
                    case "Cancelled": { return "Red"; }
                    case "WO Cancelled": { return "Red"; }
                    default: return "#000000";
                }
            }
        }

        /// <summary>
        /// The counter is static, so one count is shared by every Workorder instance for the life
        /// of the app.
        /// </summary>
        private static int RowCount;

        public string AlternateColor
        {
            get
            {
                // The counter goes up before the test on each read, so the first read anywhere
                // returns White and the second LightGray. The result follows the order of reads,
                // not the row's position, so an extra read of this property shifts the pattern for
                // every later row.
                RowCount++;
                if(RowCount%2==0)
                {
                    return "LightGray";
                }
                else
                {
                    return "White";
                }
            }
            
        }


    }
}
