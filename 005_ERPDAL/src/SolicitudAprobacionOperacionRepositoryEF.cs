/*
 * Loads approval requests for operations, attaches each request's status description from the
 * enumeration table, and then fills an operation label from the operation type code. The status
 * join runs in the database. The label is set in memory on the returned list, so it plays no part
 * in filtering or ordering.
 */
using AutoMapper;
using AutoMapper.QueryableExtensions;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results;
using ERP.Integration.Dtos.Results;
using Microsoft.EntityFrameworkCore;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;

namespace ERP.DAL
{
    public class SolicitudAprobacionOperacionRepositoryEF: RepositoryEF<solicitudaprobacionoperacion>
    {
        public SolicitudAprobacionOperacionRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        public async Task<List<SolicitudAutorizaOperacionResult>> GetSolicitudesAprobacionOperacionResults()
        {
            // Inner join on estado = idenum against enumeration rows of type
            // "RequestApprovalOperationStatus". A request whose estado has no matching row of that
            // type is left out of the result.
            var saol = await DC.solicitudaprobacionoperacion.Join(UOW.enumeracionRepo.GetQuery().Where(t => t.tipoenum == "RequestApprovalOperationStatus"),
                                                            i => i.estado,
                                                            e => e.idenum,
                                                            (i, e) => new SolicitudAutorizaOperacionResult()
                                                            {
                                                                id = i.id,
                                                                estado = i.estado,
                                                                tipooperacion = i.tipooperacion,
                                                                nomestado = e.descripcion,
                                                                operacion = i.operacion,
                                                                usuarioautoriza = i.usuarioautoriza,
                                                                usuariosolicita = i.usuariosolicita
                                                            }).ToListAsync();
            foreach (var i in saol)
            {
                // Only types 1 and 2 get a label; any other tipooperacion leaves nomoperacion as
                // the result object was created.
                switch (i.tipooperacion)
                {
                    case 1:
                        i.nomoperacion = "Incremento de costo en articulo por proveedor";
                        break;
                    case 2:
                        i.nomoperacion = "Incremento de costo en item de compra";
                        break;
                }
            }
            return saol;
        }
    }
}
