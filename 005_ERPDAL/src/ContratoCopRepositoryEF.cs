/*
 * Searches property contracts by joining each contratocop to its copropiedad and its tercero, then
 * projects contract, property and client fields into ContratoCopResult. An optional keyword
 * narrows the rows.
 */
using ERP.Constants;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.BillingBatch;
using Microsoft.EntityFrameworkCore;
using System;
using System.Collections.Generic;
using System.Linq;
  

namespace ERP.DAL
{

    public class ContratoCopRepositoryEF : RepositoryEF<contratocop>
    {

        public ContratoCopRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {            
        }





        public List<ContratoCopResult> GetBusqueda(string palabraclave)
        {
            // These are inner joins, so a contract is listed only if its copropiedad and its
            // tercero both exist.
            var queryfirst = from contracop in DC.contratocop
                             join coprop in DC.copropiedad on contracop.copropiedadID equals coprop.id
                             select new { contracop, coprop };

            var query = from q in queryfirst
                        join cli in DC.tercero on q.contracop.terceroID equals cli.id
                        select new { q.contracop, q.coprop, cli };

            if (palabraclave is not null)
            {
                // A row matches if the property name or the client's full name contains the
                // keyword, or if the contract id as text equals it exactly. For example, "12"
                // finds contract 12 and any name containing "12".
                query = query.Where(q => (q.coprop.nombre.Contains(palabraclave) | Convert.ToString(q.contracop.id) == palabraclave) | q.cli.nombrecompleto.Contains(palabraclave));
            }           

            // No OrderBy is applied, so the database decides the row order.
            var ordenamiento = query.Select(q => new ContratoCopResult
            {
                id = q.contracop.id,
                nomcopropiedad = q.coprop.nombre,
                nomtercero = q.cli.nombrecompleto,
                telcopropiedad = q.coprop.telefono,
                dircopropiedad = q.coprop.direccion,
                terceroID = q.contracop.terceroID,
                fechainicial = q.contracop.fechainicial,
                fechafinal = q.contracop.fechafinal,
                diafacturacion = q.contracop.diafacturacion,
                copropiedadID = q.contracop.copropiedadID,
                coeficiente = q.coprop.coeficiente,
                areacopropiedad = q.coprop.area
            });

            return ordenamiento.ToList();
        }
    }
}
