/*
 * Loads price models (modeloprecio) as ModeloPrecioResult objects ordered by nombre, optionally
 * limited to one id. It then fills in display names for each model's calculation method and base
 * cost type from the metodocalcPrecio and TipoCostBaseCalcPrecio collections. GetByIDResult reuses
 * the same path for a single model.
 */
using System.Linq;
using System.Collections.Generic;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.Sales.Prices;
using ERP.Constants;

namespace ERP.DAL
{
    public class ModeloPrecioRepositoryEF : RepositoryEF<modeloprecio>
    {
        public ModeloPrecioRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        public List<ModeloPrecioResult> GetModelosResults(int? modeloID = null)
        {
            IQueryable<modeloprecio> modelosQuery = from mpre in DC.modeloprecio
                                                    select mpre;
            if (modeloID != null)
            {
                modelosQuery = modelosQuery.Where(q => q.id == modeloID);
            }

            // The projection runs in the database; the name fields are left empty here and filled
            // by the loop below, after ToList, in memory.
            List<ModeloPrecioResult> modelosResult = (from q in modelosQuery.OrderBy(q => q.nombre)
                                                      select new ModeloPrecioResult()
                                                      {
                                                          id = q.id,
                                                          metodocalc = q.metodocalc,
                                                          tipocostobase = q.tipocostobase,
                                                          nombre = q.nombre,
                                                          formularedondeo = q.formularedondeo,
                                                          factorredondeo = q.factorredondeo
                                                      }).ToList();

            foreach (var modelo in modelosResult)
            {
                // The stored metodocalc and tipocostobase codes are used as keys into Coleccion,
                // so every code saved on a model must be present there.
                modelo.metodocalcnom = metodocalcPrecio.Coleccion[modelo.metodocalc].Nombre;
                modelo.tipocostobasenom = TipoCostBaseCalcPrecio.Coleccion[modelo.tipocostobase].Nombre;

            }



            return modelosResult;
        }

        public ModeloPrecioResult GetByIDResult(int modeloID)
        {
            // Returns null when no model has that id.
            return GetModelosResults(modeloID).SingleOrDefault();
        }
    }
}
