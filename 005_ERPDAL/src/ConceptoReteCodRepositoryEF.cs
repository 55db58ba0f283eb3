/*
 * Reads conceptoretecod rows for one payroll concept and fills each row's detalle with the names
 * of its class and subclass, taken from the ClaseRetecodigo and SubclaseRetecodigo dictionaries.
 * The rows come from the database, or from a list built once by GetConceptoReteCodResults when the
 * caller passes one. FiltroSubclaseRetecod returns a fixed set of subclass codes, as strings, for
 * a class number.
 */
using ERP.Constants;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.Payroll.Taxes;

namespace ERP.DAL
{


    public class ConceptoReteCodRepositoryEF : RepositoryEF<conceptoretecod>
    {
        public ConceptoReteCodRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {

        }


        /// <summary>
        /// Wraps every row of the table with one query, so the list can be passed to
        /// GetConceptoretecods again and again without querying for each concept.
        /// </summary>
        public List<ConceptoReteCodResult> GetConceptoReteCodResults()
        {
            var conceptoretecodResults = DC.conceptoretecod.Select(q => new ConceptoReteCodResult
            {
                conceptoretecod = q
            }).ToList();
            return conceptoretecodResults;
        }

        public List<conceptoretecod> GetConceptoretecods(string conceptoID, List<ConceptoReteCodResult> conceptoretecods = null)
        {
            // Enum keys are cast to int so they can be compared with the integer claseid and
            // subclaseid of each row.
            var diccclaseretecod = ConstantsHelper.GetDiccionario<ClaseRetecodigo>()
                             .Select(imp => new KeyValuePair<int, string>((int)imp.Key, imp.Value))
                             .ToList();
            var diccsubclaseretecod = ConstantsHelper.GetDiccionario<SubclaseRetecodigo>()
                             .Select(imp => new KeyValuePair<int, string>((int)imp.Key, imp.Value))
                             .ToList();
            var conceptoretecod = new List<conceptoretecod>();
            // A null list means the rows for this concept are queried; otherwise the given list is
            // filtered in memory by conceptonominaID.
            if (conceptoretecods == null)
            {
                conceptoretecod = UOW.DC.conceptoretecod.Where(r => r.conceptonominaID == conceptoID).ToList();
            }
            else {
                conceptoretecod = conceptoretecods.Where(r => r.conceptoretecod.conceptonominaID == conceptoID).Select(r => r.conceptoretecod).ToList(); 
            }
            foreach (var item in conceptoretecod)
            {
                // When no key matches, FirstOrDefault yields a default pair whose Value is null,
                // so clase is null and the row is skipped below.
                var clase = diccclaseretecod.Where(t => t.Key == item.claseid).FirstOrDefault().Value;
                // detalle is written only when the row has a subclass and its class name was
                // found; otherwise it keeps its loaded value.
                if (item.subclaseid != null && clase != null)
                {
                    var subclase = diccsubclaseretecod.Where(t => t.Key == item.subclaseid).FirstOrDefault().Value;
                    // Each name is cut to at most 150 characters, so a 200-character class name
                    // keeps its first 150. If the subclass name is not found, the ?. yields null
                    // and the result ends in "Name - ".
                    item.detalle = clase.Substring(0, clase.Length > 150 ? (150) : clase.Length) + " - " + subclase?.Substring(0, subclase?.Length > 150 ? (150) : subclase.Length);
                }
            }

            return conceptoretecod;
        }

    /// <summary>
    /// Class 1 gives 8 codes, class 2 gives 6, class 3 gives 3 and class 4 gives 4; any other
    /// number gives an empty array. Codes 5 and 15 each appear under two classes.
    /// </summary>
    public string[] FiltroSubclaseRetecod(int clase)
        {
            string[] FiltroSubClase = new string[] { };
            if (clase == 1)
            {
                FiltroSubClase = new string[] {
                    1.ToString().Trim(), 8.ToString().Trim(),
                     2.ToString().Trim(), 13.ToString().Trim(), 15.ToString().Trim(),
                 12.ToString().Trim(), 5.ToString().Trim(), 14.ToString().Trim()
                };
            }
            if (clase == 2)
            {
               FiltroSubClase = new string[] {
              4.ToString().Trim(), 6.ToString().Trim(),
              18.ToString().Trim(), 3.ToString().Trim(),
             20.ToString().Trim(), 5.ToString().Trim()
         
                };
            }
            if (clase == 3)
            {
                FiltroSubClase = new string[] {
               9.ToString().Trim(), 10.ToString().Trim(),
               11.ToString().Trim() };
            }
            if (clase == 4)
            {
                
                FiltroSubClase = new string[] {
               7.ToString().Trim(), 15.ToString().Trim(),
               17.ToString().Trim(),19.ToString().Trim()};
            }
            return FiltroSubClase;
        } 
    } 
}
