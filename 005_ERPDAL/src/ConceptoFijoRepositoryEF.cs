using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.DTO.Voucher;
using ERP.Entities.Logic;
using ERP.Entities.Results;
using ERP.Entities.Results.Payroll;
using ERP.Enumerations;
using Microsoft.EntityFrameworkCore;
using Z.EntityFramework.Extensions;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using ERP.Entities.DTO.Payroll;

namespace ERP.DAL
{
    /// <summary>
    /// Repositorio del modelo ConceptoFijo
    /// </summary>
    public class ConceptoFijoRepositoryEF : RepositoryEF<conceptofijo>
    {
        /// <summary>
        /// Crea una nueva instancia del repositorio ConceptoFijo
        /// </summary>
        /// <param name="uow">UnitOfWork en el que se ejecutaran las acciones del repositorio</param>
        public ConceptoFijoRepositoryEF(UnitOfWorkEF uow)
            : base(uow)
        {
        }

        /// <summary>
        /// Obtiene todos los conceptos fijos y se los asigna a la dto con la entidad nomina
        /// a la que pertenece(en la db la nomina no esta relacionada directamente con el concepto fijo)
        /// </summary>
        /// <returns></returns>
        public List<ConceptoFijoDTO> GetConceptosFijosDTO()
        {
            return DC.conceptofijo.AsNoTracking().Include(t => t.conceptonomina).Include(t => t.contrato).Include(t => t.nomina).Where(concepf => concepf.liquidar || concepf.contratoID != null)
                .Select(q => new ConceptoFijoDTO
                {
                    conceptofijo = q,
                    nomnomina = q.nomina.nombre,
                }).ToList();
        }

        /// <summary>
        /// Metodo que retorna la lista de conceptos fijos a exportar
        /// </summary>
        /// <param name="soloContratos">Campo que determina si los datos son de contratos</param>
        /// <param name="incluirDatos">Campo que determina si se deberian de incluir datos</param>
        /// <param name="soloContratosACtivos">Campo que determina si los contratos deben de ser activos</param>
        /// <returns></returns>
        public List<ConceptoFijoResult> GetConceptoFijoExportar(bool soloContratos, bool incluirDatos, bool soloContratosACtivos)
        {
            List<ConceptoFijoResult> query = null;

            /*Validacion para traer datos vacios*/
            if(!incluirDatos && !soloContratos)
            {
                query = DC.conceptofijo.Take(0)
                    .Select(d => new ConceptoFijoResult()
                    {
                        id =d.id,
                        liquidar = d.liquidar,
                        conceptonomina =  d.conceptonomina.nombre + " - " + d.conceptonomina.codigo,
                        contrato = d.contrato.numcontrato + " - " + d.contrato.tercero1.nombrecompleto,
                        nomina = d.nomina.nombre,
                        valorfijo = d.valorfijo,
                        cada = d.cada,
                        nominaID = d.nominaID,
                        conceptonominaID = d.conceptonominaID,
                        contratoID = d.contratoID,
                        numcontrato = d.contrato.numcontrato,
                        terceroID = d.contrato.tercero1.id,
                        ValorCredito = d.valorcredito,
                        Nota = d.nota,
                        contratoactivo = d.contrato.motivoretiro == null || d.contrato.motivoretiro == ""
                    }).ToList();

                return query;
            }

            /*Filtra por contratos*/
            if(soloContratos)
            {
                var contrato = DC.contrato
                   .Where(d => !soloContratosACtivos || d.motivoretiro == null);

                query = contrato.Select(d => new ConceptoFijoResult()
                {
                    id = d.id,
                    liquidar = true,
                    conceptonomina = null,
                    contrato = d.tercero1.nombrecompleto,
                    nomina = d.nomina.nombre,
                    valorfijo = 0,
                    cada = 0,
                    nominaID = null,
                    conceptonominaID = null,
                    contratoID = null,
                    numcontrato = d.numcontrato,
                    terceroID = d.tercero1.id,
                    contratoactivo = d.motivoretiro == null || d.motivoretiro == ""
                }).ToList();

                return query;
            }

            /*exporta todos los datos de conceptofijo con tercero*/
            if (!soloContratos)
            {
                query = DC.conceptofijo.Where(d => !soloContratosACtivos || d.contrato.motivoretiro == null)
                    .Select(d => new ConceptoFijoResult()
                {
                    id = d.id,
                    liquidar = d.liquidar,
                    conceptonomina = d.conceptonomina.nombre,
                    contrato = d.contrato.tercero1.nombrecompleto,
                    nomina = d.nomina.nombre,
                    valorfijo = d.valorfijo,
                    cada = d.cada,
                    nominaID = d.nominaID,
                    conceptonominaID = d.conceptonominaID,
                    contratoID = d.contratoID,
                    numcontrato = d.contrato.numcontrato,
                    terceroID = d.contrato.tercero1.id,
                    ValorCredito = d.valorcredito,
                    Nota = d.nota,
                    contratoactivo = d.contrato.motivoretiro == null || d.contrato.motivoretiro == ""
                }).ToList();

                return query;
            }

            return query;
        }
    }
}
