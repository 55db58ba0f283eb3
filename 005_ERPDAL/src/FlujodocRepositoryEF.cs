/*
 * Reads one document's status history from the flujodoc set and returns it as FlujoDocResult
 * objects, newest fechahora first. Each row's id, documentID, estado, fechahora, observac and
 * usuario are copied into a new result.
 */
using System.Collections.Generic;
using System.Linq;
using ERP.Entities;
using ERP.Entities.Results.Document;
using ERP.DAL.Repositories;

namespace ERP.DAL
{
    public class FlujodocRepositoryEF : RepositoryEF<flujodoc>
    {
        public FlujodocRepositoryEF(UnitOfWorkEF uow) : base(uow) { }

        public List<FlujoDocResult> Getflujodocs(int documentID)
        {
            // A documentID with no rows gives an empty list.
            return DC.flujodoc.Where(fd => fd.documentID == documentID).OrderByDescending(q=>q.fechahora).Select(q => new FlujoDocResult()
            {
                documentID = q.documentID,
                estado = q.estado,
                fechahora = q.fechahora,
                id = q.id,
                observac = q.observac,
                usuario = q.usuario
            }).ToList();
        }
    }
}
