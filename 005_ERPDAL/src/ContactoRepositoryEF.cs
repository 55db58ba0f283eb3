/*
 * Repository for contacto entities that also lists an incident's follow-ups. GetSegsIncidencia
 * joins follow-up rows to the users who wrote them, so each result carries the user's short name.
 * Results come newest first.
 */
using System.Linq;
using ERP.DAL.Repositories;
using ERP.Entities;
using System.Collections.Generic;
using ERP.Entities.Results.CRM;

namespace ERP.DAL
{
    public class ContactoRepositoryEF : RepositoryEF<contacto>
    {

        public ContactoRepositoryEF(UnitOfWorkEF Uow) : base(Uow)
        {
        }

        /// <summary>
        /// Because this is an inner join, a follow-up whose usuarioID has no matching usuario row
        /// is left out. An incidenciaID with no follow-ups gives an empty list.
        /// </summary>
        public List<SegIncidenciaResult> GetSegsIncidencia(int incidenciaID)
        {
            return (from sg in DC.segincidencia
                    join usu in DC.usuario on
                        sg.usuarioID equals usu.id
                    where sg.incidenciaID == incidenciaID
                    orderby sg.fechacreo descending
                    select new SegIncidenciaResult
                    {
                        comentario = sg.comentario,
                        fechacreo = sg.fechacreo,
                        id = sg.id,
                        incidenciaID = sg.incidenciaID,
                        nomusuario = usu.nombrecorto,
                        usuarioID = sg.usuarioID
                    }).ToList();
        }



    }
}
