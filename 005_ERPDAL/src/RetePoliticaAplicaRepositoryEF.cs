using ERP.DAL.Repositories;
using ERP.Entities.Results.Payroll.Taxes;
using Z.EntityFramework.Plus;
using System.Data;
using Microsoft.EntityFrameworkCore;
using ERP.Entities;
using System.Collections.Generic;
using System.Linq;

namespace ERP.DAL
{
    /// <summary>
    /// Clase <see cref="RetePoliticaAplicaRepositoryEF" />
    /// Capa de acceso a datos para realizar las operaciones
    /// conrrespondientes a la administracion del proceso
    /// politica para aplicar retenciones
    /// </summary>
    public class RetePoliticaAplicaRepositoryEF : RepositoryEF<retepoliticaaplica>
    {
        public RetePoliticaAplicaRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        /// <summary>
        /// Obtener las politicas para aplicar retenciones con el nombre del tercero,
        /// filtradas opcionalmente por nombre o identificacion del tercero
        /// </summary>
        public List<RetePoliticaAplicaResult> GetRetePoliticaAplicaResults
            (string Palabrabusqueda)
        {
            var Query = from t in DC.retepoliticaaplica
                        join ter in DC.tercero on t.terceroID equals ter.id
                        select new
                        {
                            t,
                            ter
                        };

            if (Palabrabusqueda != null)
            {
                Query = Query.Where(t => t.ter.nombrecompleto.Contains(Palabrabusqueda)| t.t.terceroID==Palabrabusqueda);
            }

            return Query.Select(t => new RetePoliticaAplicaResult()
            {
                id = t.t.id,
                terceroID = t.t.terceroID,
                fechainicio = t.t.fechainicio,
                fechafin = t.t.fechafin,
                procedimiento = t.t.procedimiento,
                nomempleado = t.t.tercero.nombrecompleto
            }

            ).ToList();
        }
    }
}
