/*
 * Decides whether the current user may view an operation, using permiso rows keyed by user or role
 * together with the owner and administrator flags on the data context.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using Microsoft.EntityFrameworkCore;
using System.Linq;

namespace ERP.DAL
{
    public class PermisoRepositoryEF:RepositoryEF<permiso>
    {
        public PermisoRepositoryEF(UnitOfWorkEF uow):base(uow)
        {
        }

        public bool TienePermisoVer(string operacionID)
        {
            bool result = false;
            var permisoOperacion=DC.permiso.Where(p=>p.operacionID==operacionID && (p.usuarioID==DC.AppDataAccessInfo.CurrentUserID || p.usuarioID == DC.AppDataAccessInfo.CurrentUserRoleID)).FirstOrDefault();
            // The owner or administrator flag grants access even when no permiso row matched.
            if(permisoOperacion!=null || DC.CurrentUserIsDbOwner | DC.CurrentUserIsAdministrator)
            {
                result = true;
            }
            return result;
        }
    }
}
