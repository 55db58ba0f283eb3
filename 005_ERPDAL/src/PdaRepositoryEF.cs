/*
 * Reads pda records and the document types linked to them through the EF context DC. Two async
 * queries flatten each pda's document-type groups into their document types, and a synchronous
 * query projects pdas, sorted by name, into PdaResult rows.
 */
using ERP.DAL.Repositories;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using ERP.Entities;
using ERP.Entities.Results.SalesForce;
using Microsoft.EntityFrameworkCore;

namespace ERP.DAL
{
    public class PdaRepositoryEF : RepositoryEF<pda>
    {
        public PdaRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        public async Task<List<tipodoc>> GetTipdocsByPda(string pdaID)
        {
            // Pairs every pdatipodocgrupo link with each tipodoc of its group and keeps the pairs
            // for pdaID; with no Distinct, a type found in two linked groups is returned twice.
            var query = await DC.pdatipodocgrupo
                .SelectMany(rela => rela.tipodocgrupo.tipodocs, (rela, td) => new { rela, td })
                .Where(x => x.rela.pdaID == pdaID)
                .Select(x => x.td)
                .ToListAsync();

            return query;
        }

        public async Task<List<string>> GetTipdocIDsByPda(string pdaID)
        {
            // Same join as above, returning only each type's codigo.
            var query = await DC.pdatipodocgrupo
                .SelectMany(rela => rela.tipodocgrupo.tipodocs, (rela, td) => new { rela, td })
                .Where(x => x.rela.pdaID == pdaID)
                .Select(x => x.td.codigo)
                .ToListAsync();

            return query;
        }

        public List<PdaResult> GetPdaResults(string lineaID = null)
        {
            IQueryable<pda> query = DC.pda.OrderBy(t => t.nombre);

            // A null lineaID returns every pda; otherwise the value is compared with codigo.
            if (lineaID != null)
            {
                query = query.Where(q => q.codigo == lineaID);
            }

            return query.Select(q => new PdaResult
            {
                codigo = q.codigo,
                nombre = q.nombre,
                empresaID = q.empresaID
            }).ToList();
        }
    }
}
