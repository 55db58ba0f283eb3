/*
 * Reads CRM incidents and their follow-up comments for search screens. GetBusquedaRes sends its
 * filters to the context's GetCRMIncidencias query and copies each row into an
 * IncidenciaSearchResult. It then fills state and resolution names from the constant collections
 * and sorts the list in memory. GetSegsIncidencia joins each follow-up to the user who wrote it.
 * Both read through the context of the unit of work passed to the constructor.
 */
using ERP.Entities;
using ERP.Entities.Results;
using ERP.Entities.Results.CRM;
using Microsoft.EntityFrameworkCore;
using System.Collections.Generic;
using System.Linq;

namespace ERP.DAL
{
    public class IncidenciaRepositoryEF : DAL.Repositories.RepositoryEF<incidencia>
    {

        public IncidenciaRepositoryEF(DAL.Repositories.UnitOfWorkEF Uow)
            : base(Uow)
        {

        }

        /// <summary>
        /// Every filter is optional and is passed straight to GetCRMIncidencias. The result is
        /// sorted by state group, then newest first.
        /// </summary>
        public List<IncidenciaSearchResult> GetBusquedaRes(string palabrabusqueda = null, int? incidenciaID = null, int? clienteID = null, string vistaEstado = null, string vistaEstadoExclu = null, string tagsdefId = null)
        {
            // An empty tag filter is turned into null, so it is passed on the same way as an
            // absent one.
            if(string.IsNullOrEmpty(tagsdefId))
            {
                tagsdefId = null;
            }

            // The first ToList runs the query, so the projection and every step after it happen in
            // memory.
            var resLista = DC
                .GetCRMIncidencias(incidenciaID, clienteID, vistaEstado, vistaEstadoExclu, tagsdefId, palabrabusqueda)
                .ToList()
                .Select(q => new IncidenciaSearchResult()
                {
                    id = q.id,
                    categoria = q.categoria,
                    clienteID = q.clienteID,
                    descripcion = q.descripcion,
                    dias = q.dias,
                    estado = q.estado,
                    resolucion = q.resolucion,
                    horas = q.horas,
                    logfechacreo = q.logfechacreo,
                    logfechamodi = q.logfechamodi,
                    logusucreoID = q.logusucreoID,
                    logusumodificoID = q.logusumodificoID,
                    nomcliente = q.nomcliente,
                    emailcliente = q.emailcliente,
                    nomusucreo = q.nomusucreo,
                    nomusumodi = q.nomusumodi,
                    nomusuresponsa = q.nomusuresponsa,
                    emailusuresponsable = q.emailusuresponsable,
                    prioridad = q.prioridad,
                    responsableID = q.responsableID,
                    solucion = q.solucion,
                    tipocrmentidad = q.tipocrmentidad,
                    titulo = q.titulo,
                    urgencia = q.urgencia,
                    cntSegIncidencia = q.cntSegIncidencia,
                    contactoId = q.contactoID,
                    nomcontacto = q.nomcontacto,
                    emailcontacto = q.emailcontacto,
                    nombre1contacto = q.nombre1contacto,
                    apellido1contacto = q.apellido1contacto,
                    contactoc = q.contactoc,
                    notificado = q.notificado,
                    ultfechanotif = q.ultfechanotif,
                    tagdefp = q.tagdefp,
                    tagdefc = q.tagdefc
                }).ToList();

            foreach (var res in resLista)
            {
                // Each result's estado code indexes EstadosIncidencia.Coleccion, and the entry
                // found supplies the sort group and the display name.
                var estado = ERP.Constants.CRM.EstadosIncidencia.Coleccion[res.estado];

                // Grupo is held as text, so a value that is not an integer makes int.Parse throw a
                // FormatException.
                res.ordestado = int.Parse(estado.Grupo);
                res.nomestado = estado.Nombre;
                // The resolution code is looked up the same way in ResolucionIncidencia.Coleccion,
                // but only its name is used.
                res.nomresolucion = ERP.Constants.CRM.ResolucionIncidencia.Coleccion[res.resolucion].Nombre;
            }

            // Example: an incident in group 1 created yesterday comes before one in group 2
            // created today. Within group 1, today's incidents come before yesterday's.
            return resLista
                .OrderBy(r => r.ordestado)
                .ThenByDescending(r => r.logfechacreo)
                .ToList();
        }

        public List<SegIncidenciaResult> GetSegsIncidencia(int incidenciaID)
        {
            // The inner join drops follow-ups whose usuarioID has no matching usuario. The newest
            // follow-ups come first.
            var qReturn = (from sg in UOW.DbContext.segincidencia
                           join usu in UOW.DbContext.usuario on sg.usuarioID equals usu.id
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

            return qReturn;
        }
    }
}
