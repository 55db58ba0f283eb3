/*
 * Exposes cambiosapp rows through the generic EF repository base on the given unit of work;
 * GetCambiosAppVersionDTOs returns a new empty list.
 */
using ERP.Entities;
using ERP.DAL.Repositories;
using System.Collections.Generic;
using ERP.Entities.DTO.Licensing;

namespace ERP.DAL;

public class CambiosAppRepositoryEF : RepositoryEF<cambiosapp>
{
    public CambiosAppRepositoryEF(UnitOfWorkEF uow)
        : base(uow)
    {
    }

    public List<CambiosAppDTO> GetCambiosAppVersionDTOs(int versionappID)
    {
        return new List<CambiosAppDTO>();
    }
}
