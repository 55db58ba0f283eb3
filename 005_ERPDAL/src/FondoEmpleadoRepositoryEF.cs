/*
 * Lists employee fund assignments that are still in force on or after a given date. Each entry
 * carries its dates, fund, type, and the employee and fund names taken from the linked third-party
 * records.
 */
using ERP.Entities;
using ERP.Entities.DTO.Payroll;
using System;
using System.Collections.Generic;
using System.Linq;


namespace ERP.DAL
{
    public class FondoEmpleadoRepositoryEF : ERP.DAL.Repositories.RepositoryEF<ERP.Entities.fondoempleado>
    {
        public FondoEmpleadoRepositoryEF(ERP.DAL.Repositories.UnitOfWorkEF uow)
           : base(uow)
        { }


        public List<FondoEmpleadoDTO> GetFondosempleadoDTO(DateTime fechafinPerConPrimerDia)
        {
            // Rows whose fhasta is null fail this comparison and are dropped, which keeps the cast
            // to DateTime below from meeting a null.
            return DC.fondoempleado.Where(q => (q.fhasta >= fechafinPerConPrimerDia))
                    .Select(q => new FondoEmpleadoDTO()
                    {
                        fdesde = q.fdesde,
                        fhasta = (DateTime)q.fhasta,
                        fondoID = q.fondoID,
                        terceroID = q.terceroID,
                        tipo = q.tipo,
                        nomempleado = q.tercero.nombrecompleto,
                        nomfondo = q.tercerofondo.nombrecompleto
                    }).ToList();
        }
    }
}
