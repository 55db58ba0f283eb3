using Fennetix.Common.Data.Core.Repositories;
using System.Collections.Generic;
using ERP.DAL.Core;
using ERP.Entities;
using ERP.Entities.ERPDefault;
using Fennetix.Common.Core;
using Microsoft.Data.SqlClient;

namespace ERP.DAL.Repositories
{
    public interface IGrupoRepository : IRepository<grupo>
    {
        List<string> GetJerarqIds(grupo grupo);
        List<string> SetJerarqIds(List<grupo> grupos);
        List<grupo> GetJerarqGrupos(grupo grupo, List<grupo> gruposTodo = null);
        /// <summary>
        /// Método para obtener los ids de sus sub grupos hijos
        /// </summary>
        /// <param name="grupo"></param>
        /// <returns></returns>
        List<string> GetHijosIds(grupo grupo);
    }
}
