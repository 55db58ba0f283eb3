/*
 * Searches licensee user accounts by the full name of the linked tercero and returns them as
 * UserAccountResult rows.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using Microsoft.EntityFrameworkCore;

namespace ERP.DAL
{
    public class LicCuentaUsuarioRepositoryEF : RepositoryEF<liccuentausuario>
    {
        public LicCuentaUsuarioRepositoryEF(UnitOfWorkEF uow)
            : base(uow)
        {

        }

        public async Task<List<UserAccountResult>> SearchUserAccountsResults(string searchtext)
        {

            // A null searchtext matches every account; otherwise only accounts whose tercero
            // nombrecompleto contains the text are kept. The base query comes from
            // UOW.LicCuentaUsuarioRepo.GetQuery rather than from DC.
            IQueryable<UserAccountResult> query = from licCuen in UOW.LicCuentaUsuarioRepo.GetQuery()
                                                  where licCuen.tercero.nombrecompleto.Contains(searchtext) || searchtext == null
                                                  select new UserAccountResult()
                                                  {
                                                      Id = licCuen.id,
                                                      NombreLicenciatario = licCuen.tercero.nombrecompleto,
                                                      NombreComercialLicenciatario = licCuen.tercero.nombrec,
                                                      TerceroID = licCuen.terceroID
                                                  };
            return await query.ToListAsync();
        }
    }
}
