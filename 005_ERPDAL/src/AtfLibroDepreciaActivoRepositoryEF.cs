/*
 * Lists asset entries in depreciation books, optionally narrowed by book, by asset, or by both.
 * Each entry is joined to its asset and its book for their codes and names. After the query runs,
 * the numeric method and state codes are given display names from constant dictionaries.
 */
using ERP.Entities;
using System.Collections.Generic;
using System.Linq;
using AMS.DTO.Core;
using ERP.Entities.Results.FixedAssets;
using ERP.DAL.Repositories;
using ERP.Constants;
using Z.EntityFramework.Plus;

namespace ERP.DAL
{
    public class AtfLibroDepreciaActivoRepositoryEF : RepositoryEF<atflibrodepreciaactivo>

    {
        public AtfLibroDepreciaActivoRepositoryEF(UnitOfWorkEF UoW) : base(UoW)
        {
        }

		public List<AtfLibroDepreciaActivoResult> GetatflibrodepreciaactivoResults(long? atflibrodepreciaID = null, long? atfAcivoID = null)
        {
            // Both joins are inner joins, so an entry is dropped when its asset or its book row is
            // absent.
            var query = from t in DC.atflibrodepreciaactivo 
                        join atfactiv in DC.atfactivo on t.activoID equals atfactiv.id
                        join atflibro in DC.atflibrodeprecia on t.librodepreciaID equals atflibro.id
                        select new { t, atfactiv, atflibro };
            
            // Each non-null filter is added to the same query, so passing both ids keeps only
            // entries meeting both conditions. Passing neither returns every entry.
            if(atflibrodepreciaID != null)
            {
               query = query.Where(q => q.t.librodepreciaID == atflibrodepreciaID);
            }
            if(atfAcivoID != null)
            {
               query = query.Where(q => q.atfactiv.id == atfAcivoID);
            }

            var results = query.Select(q => new AtfLibroDepreciaActivoResult
            {
                id = q.t.id, 
                librodepreciaID = q.t.librodepreciaID,
                activoID = q.t.activoID, 
                activocodigo = q.atfactiv.codigo, 
                nomactivo = q.atfactiv.nombre, 
                activado = q.t.activado, 
                metododeprecia = q.t.metododeprecia, 
                fechaadquisicion = q.t.fechaadquisicion, 
                vrprecioadquisicion = q.t.vrprecioadquisicion, 
                vrotroscostos = q.t.vrotroscostos, 
                vrcostodesmantela = q.t.vrcostodesmantela, 
                vrvalormerma = q.t.vrvalormerma, 
                vrsalvamento = q.t.vrsalvamento, 
                consumoestimado = q.t.consumoestimado, 
                fechabaja = q.t.fechabaja, 
                vidautil = q.t.vidautil, 
                periodosdeprecia = q.t.periodosdeprecia, 
                estado = q.t.estado,
                nomlibrodeprecia = q.atflibro.nombre
            });
            
            var AtfLibroDepreciaActivoResultlist = results.ToList();
            
            // The names are filled in memory after ToList rather than inside the query. For each
            // row, the dictionary entry whose key, cast to int, equals the stored metododeprecia
            // or estado supplies nommetododeprecia or nomestado.
            foreach(var r in AtfLibroDepreciaActivoResultlist)
            {
                r.nommetododeprecia = ConstantsHelper.GetDiccionario<atfMetodoDeprecia>().Where(imp => (int)imp.Key == r.metododeprecia).FirstOrDefault().Value;
                r.nomestado = ConstantsHelper.GetDiccionario<atfEstadoLibroDepreciaActivo>().Where(imp => (int)imp.Key == r.estado).FirstOrDefault().Value;
            }            

            return AtfLibroDepreciaActivoResultlist;
        }        
    }
}
