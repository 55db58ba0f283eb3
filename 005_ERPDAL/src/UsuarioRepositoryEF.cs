/*
 * Returns usuario rows, by default only those that are not inactive and have tipo "S".
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using System.Collections.Generic;
using System.Linq;

namespace ERP.DAL
{
    public class UsuarioRepositoryEF : RepositoryEF<usuario>
    {
        public UsuarioRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        public List<usuario> GetUsuarios(bool IncluirInactivos = false, bool IncluirRoles = false)
        {
            var query = DC.usuario.Select(u => u);

            if (!IncluirInactivos)
                query = query.Where(q => q.inactivo == false);

            // When IncluirRoles is true the tipo filter is dropped, so rows of every tipo are
            // returned; with both flags true the whole table comes back.
            if (!IncluirRoles)
                query = query.Where(q => q.tipo == "S");

            return query.ToList();
        }
    }
}
