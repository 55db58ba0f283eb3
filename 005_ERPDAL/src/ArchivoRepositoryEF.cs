/*
 * Flags an archivo record as annulled through a direct SQL update, on top of the generic EF
 * repository bound to the shared unit of work.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using Microsoft.EntityFrameworkCore;
using System;

namespace ERP.DAL
{
    public class ArchivoRepositoryEF : DAL.Repositories.RepositoryEF<archivo>
    {

        public ArchivoRepositoryEF(DAL.Repositories.UnitOfWorkEF uow) : base(uow)
        { }

        public void Anular(int archivoID)
        {
            try
            {

                // The {0} placeholder becomes a SQL parameter, and the update runs at once in the
                // database, outside any tracked changes.
                DC.Database.ExecuteSqlRaw("UPDATE gd.archivo SET anulado=1 WHERE id={0}", archivoID);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }
    }
}
