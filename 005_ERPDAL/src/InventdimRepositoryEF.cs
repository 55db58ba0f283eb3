/*
 * Looks up inventory dimension rows either by matching all eight dimension fields of a sample
 * inventdim or by ID. SameDimensions builds the shared filter. The sync and async lookups take its
 * first match, and GetInventdimResultAsync projects either that match or the row with the given ID
 * into an Inventdim_Result.
 */
using ERP.Entities;
using ERP.DAL.Repositories;
using ERP.Entities.Results;
using Z.EntityFramework.Plus;
using Microsoft.Data.SqlClient;
using Microsoft.EntityFrameworkCore;
using ERP.Integration.Dtos;

namespace ERP.DAL
{
    public partial class InventdimRepositoryEF : RepositoryEF<inventdim>, IInventdimRepository
    {
        public InventdimRepositoryEF(UnitOfWorkEF uow)
            : base(uow)
        {

        }

        public Task<inventdim> GetInventdimAsync(inventdim inventdimForSearch) => SameDimensions(inventdimForSearch).FirstOrDefaultAsync();

        public inventdim GetInventdim(inventdim inventdimForSearch) => SameDimensions(inventdimForSearch).FirstOrDefault();

        public async Task<Inventdim_Result> GetInventdimResultAsync(long inventdimID, inventdim inventdimForSearch = null)
        {
            // A non-null sample takes precedence and inventdimID is then ignored; when nothing
            // matches the result is null.
            var query = inventdimForSearch != null ? SameDimensions(inventdimForSearch) : DC.inventdim.Where(t => t.id == inventdimID);
            return await query.Select(t => new Inventdim_Result
            {
                id = t.id,
                articuloID = t.articuloID,
                bodegaID = t.bodegaID,
                colorID = t.colorID,
                tamanoID = t.tamanoID,
                estiloID = t.estiloID,
                configuracionID = t.configuracionID,
                lote = t.lote,
                serie = t.serie
            }).FirstOrDefaultAsync();
        }

        /// <summary>Combinación de dimensiones de inventario igual a la dada.</summary>
        private IQueryable<inventdim> SameDimensions(inventdim d)
        {
            // All eight fields must be equal, so a row differing only in lote or serie does not
            // match.
            return DC.inventdim.Where(t => t.articuloID == d.articuloID && t.bodegaID == d.bodegaID && t.colorID == d.colorID && t.tamanoID == d.tamanoID
                                           && t.estiloID == d.estiloID && t.configuracionID == d.configuracionID && t.lote == d.lote && t.serie == d.serie);
        }
    }
}
