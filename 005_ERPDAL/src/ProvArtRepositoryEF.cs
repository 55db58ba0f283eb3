/*
 * Reads supplier-article links (provart). One raw SQL query returns the links of a single article
 * together with the supplier's name. Two LINQ queries return the active links of all articles as
 * ProvArtDTO. The raw query fills the ProvArtResult columns it has no data for with fixed values.
 */
using Binapps.Common.Data.Core.Expressions;
using ERP.DAL.Extensions;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.DTO.Article;
using ERP.Entities.Results.Article;
using Microsoft.EntityFrameworkCore;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;

namespace ERP.DAL
{
    public class ProvArtRepositoryEF : RepositoryEF<provart>
    {
        public ProvArtRepositoryEF(UnitOfWorkEF uow) : base(uow) { }

        public async Task<List<ProvArtResult>> GetProvartResults(string articuloID)
        {
            // FromSqlRaw turns the {0} placeholder into a database parameter for articuloID. The
            // inner join drops links whose proveedorID has no tercero row. A null vrcosto becomes
            // 0, and vricouni, vrcostoflete, tarivafleteID and ciudadID are constants (zero or
            // null) on every row.
            return await DC.Set<ProvArtResult>().FromSqlRaw(@"
                         Select pa.id,
                            pa.activo,
    	                    pa.articuloID,
    	                    pa.proveedorID,
    	                    pa.fechadesde,
                            pa.fechahasta,
    	                    ISNULL(pa.vrcosto,0) as vrcosto,
    	                    prov.nombrecompleto as nomproveedor,
    	                    cast(0 as numeric(15,2)) as vricouni,
    	                    pa.refprovee,
    	                    pa.empresaID,
                            pa.despachodirecto,
							CAST(0 AS numeric) vrcostoflete,
							CAST(null AS nvarchar) tarivafleteID,
							CAST(null AS nvarchar) ciudadID
                        FROM dbo.provart pa INNER JOIN dbo.tercero prov ON prov.id = pa.proveedorID
                        WHERE pa.articuloID={0}", articuloID).ToListAsync();
        }

        public List<ProvArtDTO> GetProvart()
        {
            // Only links with activo true are returned, projected in the query to id, article,
            // supplier and date range. GetProvartDTOs below builds the same list.
            return (DC.provart.Where(r => r.activo == true)
                        .Select(r => new ProvArtDTO
                        {
                            id = r.id,
                            articuloID = r.articuloID,
                            proveedorID = r.proveedorID,
                            fechadesde = r.fechadesde,
                            fechahasta = r.fechahasta,
                        })).ToList();
        }

        public List<ProvArtDTO> GetProvartDTOs()
        {
            return (DC.provart.Where(r => r.activo == true)
                        .Select(r => new ProvArtDTO
                        {
                            id = r.id,
                            articuloID = r.articuloID,
                            proveedorID = r.proveedorID,
                            fechadesde = r.fechadesde,
                            fechahasta = r.fechahasta,
                        })).ToList();
        }
    }

}
