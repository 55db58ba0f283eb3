using Fennetix.Common.Data.Core.Repositories;
using ERP.Constants;
using ERP.Entities;
using System.Collections.Generic;

namespace ERP.DAL.Repositories
{
    public interface ICuentaRepository : IRepository<cuenta>
    {
        /// <summary>
        /// Método para obtener las cuentas de un tipo determinado
        /// </summary>
        /// <param name="tipocuenta"></param>
        /// <returns></returns>
        List<string> GetCtasPorTipo(string tipocuenta);

        string GetCtasPorTipoJoin(string tipocuenta);
    }
}
