/*
 * Reads department records for lookup screens and integration. GetDptoResults builds a
 * parameterized raw SQL query joined to the country table and runs it through the DptoResult set.
 * The two integration methods share one LINQ query over the base repository's GetQuery, which is
 * projected to StateRegion and run asynchronously.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Microsoft.EntityFrameworkCore;
using ERP.DAL.Repositories;
using ERP.DAL.Core;
using ERP.Constants;
using ERP.Entities;
using System.Text;
using System.Linq.Expressions;
using ERP.Entities.Results;
using System.Threading.Tasks;
using ERP.Entities.Results.Locale;
using ERP.Integration.Dtos;

namespace ERP.DAL
{
    public class DptoRepositoryEF : RepositoryEF<dpto>
    {
        public DptoRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {

        }

        public List<DptoResult> GetDptoResults(string palabrabusqueda = null, string dptoID = null, bool todos = false)
        {
            if (string.IsNullOrEmpty(palabrabusqueda) && dptoID == null && !todos) { return new List<DptoResult>(); }
            StringBuilder stringSQL = new StringBuilder();
            List<object> lstParams = new List<object>();
            bool aplica = false;
            // WHERE 0=0 lets every later filter start with AND, and the LEFT JOIN keeps
            // departments with no matching country, leaving nomPais null.
            stringSQL.Append(@"SELECT c.codigo, c.nombre, c.paisID, pais.nombre nomPais
                                FROM dpto c LEFT JOIN pais ON c.paisID=pais.codigo
                                WHERE 0=0  ");


            if (dptoID != null)
            {
                stringSQL.Append($" AND c.codigo=@p{lstParams.Count} ");
                lstParams.Add(dptoID);
                aplica = true;
            }
            if (todos) { stringSQL.Append(" Order By c.nombre "); aplica = true; }

            if (aplica) { return DC.Set<DptoResult>().FromSqlRaw(stringSQL.ToString(), lstParams.ToArray()).ToList(); }

            if (!string.IsNullOrEmpty(palabrabusqueda))
            {
                // Spaces become wildcards, so "san jose" is sent as "%san%jose%" and also matches
                // names with text between the words.
                palabrabusqueda = palabrabusqueda.Replace(' ', '%');
                // Both placeholders read the parameter count before the Add below, so code and
                // name are compared against the same single parameter.
                stringSQL.Append($@" AND (c.codigo like @p{lstParams.Count} OR c.nombre like @p{lstParams.Count})
                                        ");
                lstParams.Add("%" + palabrabusqueda + "%");
                stringSQL.Append(" ORDER BY c.nombre ");
            }


            return DC.Set<DptoResult>().FromSqlRaw(stringSQL.ToString(), lstParams.ToArray()).ToList();
        }


        public Task<StateRegion> GetIntegrationStateRegion(string codigo)
        {
            // SingleOrDefaultAsync yields null when no row matches and fails if more than one row
            // does.
            return GetIntegrationStateRegionQuery(codigo).SingleOrDefaultAsync();
        }

        public Task<List<StateRegion>> GetIntegrationStateRegions()
        {
            return GetIntegrationStateRegionQuery().ToListAsync();
        }

        private IQueryable<StateRegion> GetIntegrationStateRegionQuery(string codigo = null)
        {
            var query = GetQuery().AsQueryable();

            // The code filter is applied only when the code is non-empty, which is how
            // GetIntegrationStateRegions gets every row.
            if (!string.IsNullOrEmpty(codigo))
            {
                query = query.Where(q => q.codigo == codigo);
            }

            return query.Select(q => new StateRegion()
            {
                Codigo = q.codigo,
                Nombre = q.nombre,
                PaisID = q.paisID
            });

        }

    }
}
