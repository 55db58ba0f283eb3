namespace ERP.DAL
{
    using System;
    using System.Collections.Generic;
    using System.Linq;
    using System.Linq.Expressions;
    using Microsoft.EntityFrameworkCore;
    using Fennetix.Common.Core.Extensions;
    using ERP.Constants;
    using ERP.DAL.Repositories;
    using ERP.Entities;
    using ERP.Entities.Base;
    using ERP.Entities.DTO.Payroll;
    using ERP.Entities.Results;
    using ERP.Entities.Results.Payroll;

    public class ContratoRepositoryEF : RepositoryEF<contrato>
    {


        /// <summary>
        /// Constructor del repositorio
        /// </summary>
        /// <param name="uow">Unidad de trabajo</param>
        public ContratoRepositoryEF(UnitOfWorkEF uow)
            : base(uow)
        {

        }

        #region Métodos protegidos
        /// <summary>
        /// Realiza la consulta de contratos
        /// </summary>
        /// <param name="palabraclave">palabra clave de busqueda</param>
        /// <returns>Resultado de la lista de contratos que cumplen con el filtro</returns>
        private List<ContratoResult> GetBuscContratoInternal(string palabraclave = null, int? contratoID = null)
        {
            #region variables
            string estadoretirado = EstadoContrato.Retirado.Codigo;
            #endregion
            var contQuery = from q in DC.contrato
                            join emple in DC.tercero on q.terceroID equals emple.id
                            where
                            q.estado != estadoretirado &
                            emple.inactivo == false
                            select new { q, emple };

            var contQuery2 = from q in contQuery
                             select new
                             {
                                 q = q.q,
                                 emple = q.emple
                             };
            if (contratoID != null)
            {
                contQuery2 = contQuery2.Where(q => q.q.id == contratoID);
            }

            if (palabraclave != null)
            {
                contQuery2 = contQuery2.Where(q => q.emple.nombrecompleto.Contains(palabraclave));
            }

            return contQuery2.Select(q => new ContratoResult
            {
                id = q.q.id,
                nomempleado = q.emple.nombrecompleto,
                numcontrato = q.q.numcontrato,
                terceroID = q.q.terceroID
            }).ToList();
        }
        #endregion

        #region Métodos Públicos
        /// <summary>
        /// Método para buscar en los contratos si el nombre concuerda con la palabra clave dada
        /// </summary>
        /// <param name="palabraclave">palabra clave de la busqueda</param>
        /// <returns>Lista con las coincidencias encontradas</returns>
        public List<ContratoResult> GetBuscContrato(string palabraclave)
        {
            return GetBuscContratoInternal(palabraclave);
        }

        /// <summary>
        /// Obtiene la información de los contratos activos segun los parámetros ingresados. 
        /// </summary>
        /// <param name="periodonominaID">Código opcional del periodo de la nomina </param>
        /// <param name="periocidadnominaID">Código opcional de la periocidad de la nomina </param>
        /// <param name="nomiID">Número optional de la nómina</param>
        /// <param name="contraID">Número optional del contrato</param>
        /// <param name="docID">Número optional del doc de la nomina</param>
        /// <param name="CargarInfoAjusteFinal">Indicador de si se debe cargar la información  de Ajustes finales a los empleados</param>
        /// <param name="liquidaFinal">Indica si es liquidacion final</param>
        /// <param name="subTipoDoc">Subtipologia del comprobante seleccionado para la nómina</param>
        /// <param name="FechaInicioPeriodoNomina">Fecha de inicio del periodo de la nómina que se está liquidando</param>
        /// <param name="FechaFinPeriodoNomina">Fecha de final del periodo de la nómina que se está liquidando</param>
        ///<param name="nominas">Lista de nominas en string </param>
        /// <param name="terceroID">Lista de terceros en string</param>
        /// <param name="EsAcumuladoVacaciones">True si se trata de la liquidación definitiva de vacaciones, False en cualquier otro caso</param>
        /// <param name="ActivosDuranteUltimoAño">Para filtrar contratos que han estado activos durante el último año parametrizado, 
        /// utilizado para el caso de cálculo de liquidación definitiva de vacaciones. </param>
        /// <param name="periodoNomi">El periodo de la nomina completo.</param>
        /// <returns>Lista de Contratos encontrados</returns>
        public List<ContratoDTO> GetContratosNomina(int mesesParaPromediarLiquidacionesPrimas,
                                                    bool validarHorasMaximasxQuincenaOPeriodo,
                                                    string subTipoDoc,
                                                    DateTime FechaInicioPeriodoNomina,
                                                    DateTime FechaFinPeriodoNomina,
                                                    int? periodonominaID = null,
                                                    int? periocidadnominaID = null,
                                                    string nomiID = null,
                                                    int? contraID = null,
                                                    int? docID = null,
                                                    bool CargarInfoAjusteFinal = true,
                                                    bool? liquidaFinal = null,
                                                    string nominas = null,
                                                    string terceroID = null,
                                                    bool EsAcumuladoVacaciones = false,
                                                    bool ActivosDuranteUltimoAño = false,
                                                    periodonomi periodoNomi = null)
        {
            List<ContratoDTO> cts = null;
            DateTime hoy = DateTime.Today.FechaPrimerDiaDelAño();
            DateTime eldia = DC.GetDateTime();

            var ctosC = DC.GetContrato(FechaInicioPeriodoNomina, FechaFinPeriodoNomina).Select(ct => { return ct; });
            var histosalario = UOW.HistoSalarioRepo.GetHistosalarioDTO(FechaInicioPeriodoNomina);
            hoy = DateTime.Today.FechaConPrimerDia();
            //logica para que muestre los contratos que tienen alguna vigencia dentro del periodo. 
            if (!ActivosDuranteUltimoAño)
            {
                //este caso es el normal de todas las nominas que no sean la liquidacion definitiva de vacaciones
                if (periodoNomi == null)
                {
                    ctosC = ctosC.Where(q => q.fechafin >= FechaInicioPeriodoNomina && q.fechaini <= FechaFinPeriodoNomina);
                }
                else
                {
                    ctosC = ctosC.Where(q => q.fechafin >= periodoNomi.fechainicio && q.fechaini <= periodoNomi.fechafin);
                }
            }
            else
            {
                //caso de la liquidacion definitiva de vacaciones.
                ctosC = ctosC.Where(q => q.fechafin >= FechaInicioPeriodoNomina);
            }

            if (nomiID != null)
            {
                ctosC = ctosC.Where(q => q.nominaID == nomiID);
            }

            if (contraID != null)
            {
                ctosC = ctosC.Where(q => q.id == contraID);
            }

            if (nominas != null)
            {
                ctosC = ctosC.Where(q => nominas.Contains(q.nominaID));
            }

            if (terceroID != null)
            {
                ctosC = ctosC.Where(q => terceroID.Contains(q.terceroID.ToString()));
            }

            if (periocidadnominaID != null)
            {
                ctosC = ctosC.Where(q => q.periocidadnominaID == periocidadnominaID);
            }

            cts = ctosC.Select(q => new ContratoDTO
            {
                id = q.id,
                nomempleado = q.nomempleado,
                cargo = q.nomcargo,
                nomnomina = q.nomnomina,
                areacostoID = q.areacostoID,
                nomareacosto = q.nomareacosto,
                tipocotizante = q.tipocotizante,
                porceriesgo = q.porcen_empleador,
                estado = q.estado,
                fechafin = q.fechafin,
                fechaini = q.fechaini,
                TerceroID = q.terceroID,
                NumContrato = q.numcontrato,
                EmpresaID = q.empresaID,
                AreadatosID = q.areadatosID,
                NominaID = q.nominaID,
                periocidadnominaID = q.periocidadnominaID,
                HorasMesLaboral = q.horasmeslaboral.Value,
                DiasMesLaboral = q.diasmeslaboral.Value,
                HorasTurnoLaboral = q.horasturnolaboral.Value,
                HorasTurnoLaboralAPagar = q.horasturnolaboralapagar.Value,
                DiasPeriocidad = q.diasperiocidad,
                Diasvaca = q.diasvaca.Value,
                Diasparavaca = q.diasparavaca.Value,
                Tipoliquidacion = q.tipoliquidacion,
                Tipocontrato = q.tipocontrato,
                Tipovinculacion = q.tipovinculacion,
                Ffinindemnizacion = q.ffinindemnizacion,
                Motivoretiro = q.motivoretiro
            }).ToList();

            //Obtener histórico sueldo aplica en la fecha ingresada
            //Se agrego el foreach para saber si el periodo de los contratos es menor que el periodo de los salarios
            //Quedaba mostrando el ultimo salario
            foreach (ContratoDTO item in cts)
            {
                //Salario Variable Aplica
                item.salariovariableAplica = histosalario
                                               .Where(histo => histo.contratoID == item.id)
                                               .OrderByDescending(histo => histo.fechahasta)
                                               .Select(histo => histo.salfacprest).FirstOrDefault();

                //Aux Trans Aplica
                item.auxtransAplica = histosalario
                                        .Where(histo => histo.contratoID == item.id)
                                        .OrderByDescending(histo => histo.fechahasta)
                                        .Select(histo => histo.auxtrans).FirstOrDefault();

                //Salario Factor Prestacional Aplica
                item.salfacprestAplica = histosalario
                                         .Where(histo => histo.contratoID == item.id)
                                         .OrderByDescending(histo => histo.fechahasta)
                                         .Select(histo => histo.salfacprest).FirstOrDefault();

                //Sueldos Aplican
                var SueldosAplican = histosalario
                                        .Where(t => t.contratoID == item.id)
                                        .ToList();

                if (SueldosAplican != null)
                {
                    item.SueldosbasicosAplican = SueldosAplican;
                }
                else
                {
                    throw new ApplicationException($"Hay contratos que no tienen un salario básico que aplique, " +
                                                   $"revise el historial de salarios para el contrato: {item.id} ");
                }
            }

            if (cts.Count > 0 & CargarInfoAjusteFinal)
            {
                try
                {
                    int mes_inicioPeriodoNomina = FechaInicioPeriodoNomina.Month;
                    int año_inicioPeriodoNomina = FechaInicioPeriodoNomina.Year;

                    docID = docID == null || docID.Value == 0 ? null : docID;

                    bool liquidacionFinal = subTipoDoc == "CP" || EsAcumuladoVacaciones;
                    List<NomiResuLiquidaNomina_Result> ajustesfinales = null;

                    DC.Database.ExecuteSqlRaw("EXEC dbo.spNomiAjustesFinales {0},{1},{2},{3}", docID, periodonominaID, liquidacionFinal, DC.CurrentTransactionStrEnterpriseID);
                    ajustesfinales = DC.GetNomiResuLiquidaNomina();

                    foreach (var contra in cts)
                    {
                        var infoajustefinal = ajustesfinales.SingleOrDefault(t => t.contratoID == contra.id);
                        contra.InfoAjusteFinal = infoajustefinal;
                    }
                }
                catch (Exception ex)
                {
                    throw new ApplicationException("Error asignando información a contrato para el ajuste de liquidación final", ex);
                }
            }

            return cts;
        }

        public int GetCantidadContratosNominaVigentes(bool SoloActivos, periodonomi periodonomi, string nomiID = null, string nominas = null)
        {
            var contQuery = from q in DC.contrato
                            join nomi in DC.nomina on q.nominaID equals nomi.codigo
                            where
                            q.fechafin >= periodonomi.fechainicio &&
                            q.fechaini <= periodonomi.fechafin
                            select new { q, nomi };

            if (nomiID != null)
            {
                contQuery = contQuery.Where(q => q.q.nominaID == nomiID);
            }

            return contQuery.Where(q => q.q.fechaini <= periodonomi.fechafin &
                                         (q.q.fechafin == null || q.q.fechafin >= periodonomi.fechainicio)).Count();
        }

        public List<contrato> GetByterceroID(string terceroID)
        {
            return DC.contrato.Where(con => con.terceroID == terceroID).ToList();
        }
        #endregion
    }
}
