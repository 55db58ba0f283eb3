/*
 * Reads marca rows for search and listing, projecting them into result types inside the query so
 * only the needed columns are selected. A brand can have a parent brand, whose name is read
 * through the marcapadre navigation.
 */
using ERP.Entities;
using ERP.Entities.Results;
using ERP.Entities.Results.Article;
using System.Linq;
using System.Threading.Tasks;
using System.Collections.Generic;
using System.Linq.Expressions;
using ERP.DAL.Repositories;
using Microsoft.EntityFrameworkCore;

namespace ERP.DAL
{
    public class MarcaRepositoryEF : RepositoryEF<marca>
    {
        public MarcaRepositoryEF(UnitOfWorkEF uow) : base(uow) { }

        /// <summary>
        /// Retorna las marcas, filtradas por código si se indica
        /// </summary>
        /// <param name="searchText"></param>
        public async Task<List<SearchMarcaResult>> SearchMarcaResults(string searchText = null)
        {
            var q = DC.marca.Select(m => m);
            // A null or empty searchText returns every brand; otherwise codigo must match exactly,
            // not as a substring.
            if (!string.IsNullOrEmpty(searchText))
            {
                q = q.Where(q => q.codigo == searchText);
            }
            return await q.Select(q => new SearchMarcaResult() { Codigo = q.codigo, Nombre = q.nombre })
                .ToListAsync();
        }

        public List<MarcaResult> GetMarcasResults()
        {
            // Brands without a parent get a null nommarcapadre.
            return DC.marca.Select(q => new MarcaResult()
            {
                codigo = q.codigo,
                nombre = q.nombre,
                marcapadreID = q.marcapadreID,
                nommarcapadre = q.marcapadre != null ? q.marcapadre.nombre : null,
            }).ToList();
            
        }

    }
}
