namespace ERP.DAL
{
    using System.Collections.Generic;

    using ERP.DAL.Repositories;
    using ERP.Entities;
    using System.Linq;
    using Microsoft.EntityFrameworkCore;
    using Fennetix.Common.Core.Extensions;

    public class CtasConceptoNomiRepositoryEF : RepositoryEF<ctasconceptonomi>
    {
        /// <summary>
        /// Constructor del repositorio
        /// </summary>
        /// <param name="uow">Unidad de trabajo</param>
        public CtasConceptoNomiRepositoryEF(UnitOfWorkEF uow)
        : base(uow)
        {

        }

        /// <summary>
        /// Obtiene conceptos de nómina con la estructura de un conceptoDTO
        /// </summary>
        /// <returns>Lista de cuentas de nomina asociada con los conceptos</returns>
        public List<ctasconceptonomi> GetCtasConceptosnomiDTO()
        {
            return DC.ctasconceptonomi.AsNoTracking().Select(cn => cn).Select(q => new ctasconceptonomi
            {
                ajuste = q.ajuste,
                areacostoID = q.areacostoID,
                ctadebitoID = q.ctadebitoID,
                ctacreditoID = q.ctacreditoID,
                conceptonominaID = q.conceptonominaID

            }).ToList();
        }
    }
}
