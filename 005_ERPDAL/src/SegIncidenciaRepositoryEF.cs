/*
 * Reads the follow-up comments of one incident, each paired with the short name of the user who
 * wrote it, through the unit of work's context.
 */
using ERP.Entities;
using ERP.Entities.Results;
using ERP.Entities.Results.CRM;
using System.Collections.Generic;
using System.Linq;

namespace ERP.DAL
{
    public class SegIncidenciaRepositoryEF : DAL.Repositories.RepositoryEF<segincidencia>
    {
        public SegIncidenciaRepositoryEF(DAL.Repositories.UnitOfWorkEF Uow)
            : base(Uow)
        {

        }
        public List<SegIncidenciaResult> GetSegsIncidencia(int IncidenciaID)
        {
            // Because of the inner join, follow-ups without a matching usuario are left out. No
            // orderby is applied, so rows come in whatever order the database returns, unlike the
            // ordered query in IncidenciaRepositoryEF.
            var qReturn = (from sg in UOW.DbContext.segincidencia
                           join usu in UOW.DbContext.usuario on sg.usuarioID equals usu.id
                           where sg.incidenciaID == IncidenciaID
                           select new SegIncidenciaResult
                           {
                               comentario = sg.comentario,
                               fechacreo = sg.fechacreo,
                               id = sg.id,
                               incidenciaID = sg.incidenciaID,
                               nomusuario = usu.nombrecorto,
                               usuarioID = sg.usuarioID
                           }).ToList();

            return qReturn;
        }
    }
}
