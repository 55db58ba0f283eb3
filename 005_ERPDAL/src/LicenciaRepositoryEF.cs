/*
 * Searches licences by text across the mobile database name, the database server and the
 * licensee's full name. Matches are mapped to SearchLicenceResult with AutoMapper's ProjectTo, so
 * the mapping becomes part of the query.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results;
using Microsoft.EntityFrameworkCore;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;

namespace ERP.DAL;

public class LicenciaRepositoryEF : RepositoryEF<licencia>
{
    public LicenciaRepositoryEF(UnitOfWorkEF uow)
        : base(uow)
    {
    }

    public async Task<List<SearchLicenceResult>?> SearchLicence(string searchtext)
    {
        if (string.IsNullOrEmpty(searchtext))
        {
            // Empty text is turned into null, so the searchtext == null branch in the filter
            // matches every licence.
            searchtext = null;
        }

        // The mapper configuration is built on each call. Its one custom rule takes nomlicenciante
        // from the related tercero's nombrecompleto.
        var mapper = new AutoMapper.MapperConfiguration(cfg =>
        {
            cfg.CreateMap<licencia, SearchLicenceResult>()
                .ForMember(rsl => rsl.nomlicenciante,
                    conf2 => conf2.MapFrom(lic => lic.tercero.nombrecompleto));
        }).CreateMapper();

        // This is an inner join on terceroID, so licences without a matching tercero are left out.
        // Results are ordered by bdmovil.
        var list = UOW.licenciaRepo
            .GetQuery()
                .Join(UOW.TerceroRepo.GetQuery()
                        , lic => lic.terceroID
                        , ter => ter.id
                        , (lic, ter) => new { lic, ter }
                    )
                .Where(h => (h.lic.bdmovil.Contains(searchtext) 
                          | h.lic.servidorbd.Contains(searchtext)
                          | h.ter.nombrecompleto.Contains(searchtext)
                          | searchtext == null))

                .OrderBy(h => h.lic.bdmovil)
                .Select(h => h.lic);

        var result = await mapper.ProjectTo<SearchLicenceResult>(list).ToListAsync();


        return result;
    }
}
