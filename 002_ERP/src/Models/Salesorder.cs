/*
 * Sales order row as received in JSON. Quantities are doubles, while the other fields, including
 * dates and the PO amount, are strings; color maps the status text to a display color.
 */
namespace ERP.Models
{
   public class Salesorder
    {
        public string name { get; set; }
        public string ponum { get; set; }
        public string status { get; set; }
        public string date { get; set; }
        public string partnum { get; set; }
        public string pinum { get; set; }
        public string po_linenum { get; set; }
        public double po_qty { get; set; }
        public string po_amt { get; set; }
        public string wonum { get; set; }
        public double wo_qty { get; set; }
        public double disp_qty { get; set; }

        public double acc_qty { get; set; }
        public double po_bal_qty { get; set; }

        public string color
        {
            get
            {
                // Matching is exact and case-sensitive. "All", null and any status not listed get
                // the same value, so for example "open" does not match "Open".
                switch (status)
                {
                    case "Open": { return "Green"; }
                    case "Closed": { return "Blue"; }
                    case "All": { return "#000000"; }
                    case "Issued": { return "Yellow"; }
                    case "Cancelled": { return "Red"; }
                    
                    default: return "#000000";
                }
            }

        }

    }
}
