/*
 * Provides data access for payroll concepts (conceptonomina) over an Entity Framework Core
 * context, together with many arrays of concept class codes that group classes by role: accrued
 * and settled benefits, the novelty kinds, social-security contributions, absences and fixed
 * concepts. One query lists concepts that are neither fixed by class nor general fixed concepts.
 * Another loads every concept into memory and attaches the dependent concepts parsed from each
 * one's comma-separated list. A third returns all account rows. Duplicar copies a concept and its
 * account rows under a new code and name and saves them. The methods share the DC context and UOW
 * inherited from the base repository.
 */
using Fennetix.Common.Serialization;
using ERP.Constants;
using ERP.DAL.Core;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.Payroll;
using Microsoft.Data.SqlClient;
using Microsoft.EntityFrameworkCore;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using Z.BulkOperations;
using Z.EntityFramework.Plus;

namespace ERP.DAL
{
    /// <summary>
    /// Every code array below is an instance member built from ClaseConceptoNomina codes. Those
    /// declared with get/set can be swapped whole by callers, while the plain fields can only have
    /// their elements changed in place.
    /// </summary>
    public class ConceptoNominaRepositoryEF : RepositoryEF<conceptonomina>
    {
        private UnitOfWorkEF UoW;

        #region CONSTANTES - PLANO DE APORTES

        /// <summary>
        /// Codes of the VacacionesCausadas, CesantiasCausadas, InteresesCesantiasCausados and
        /// PrimaCausada classes, the causadas counterparts of the liquidadas codes held by
        /// ClasesConceptoPrestaciones.
        /// </summary>
        public string[] ClasePrestacionesCausadas = new string[]
        {
            ClaseConceptoNomina.VacacionesCausadas.Codigo,
            ClaseConceptoNomina.CesantiasCausadas.Codigo,
            ClaseConceptoNomina.InteresesCesantiasCausados.Codigo,
            ClaseConceptoNomina.PrimaCausada.Codigo
        };

        /// <summary>
        /// Holds only the BonificacionesEnHoras code, which also appears in
        /// NovedadesAfectanTiempoLaboral.
        /// </summary>
        public string[] NovedadesDeHorasNoAplicanParaHorasLab { get; set; } = new string[]
        {
            ClaseConceptoNomina.BonificacionesEnHoras.Codigo
        };

        /// <summary>
        /// Incapacity, leave, prórroga and liquidated-vacation classes plus BonificacionesEnHoras.
        /// It overlaps heavily with ClasesConceptosAusentismosNoAfectanTiempoLaboral, so check both
        /// arrays when adding an absence class.
        /// </summary>
        public string[] NovedadesAfectanTiempoLaboral { get; set; } =
            new string[]{
            ClaseConceptoNomina.IncapacidadEnfermedadGeneral.Codigo,
            ClaseConceptoNomina.IncapacidadEnfermedadGeneralEmpresa.Codigo,
            ClaseConceptoNomina.IncapacidadEnfermedadGeneralEPS.Codigo,
            ClaseConceptoNomina.IncapacidadEnfermedadProfesionalARP.Codigo,
            ClaseConceptoNomina.IncapacidadEnfermedadProfesionalEmpresa.Codigo,
            ClaseConceptoNomina.LicenciaMaternidadPaternidad.Codigo,
            ClaseConceptoNomina.LicenciaOComisionRemunerada.Codigo,
            ClaseConceptoNomina.LicenciaSuspensionOComisionNoRemunerada.Codigo,
            ClaseConceptoNomina.ProrrogaIncapacidadEnfermedadGeneralEmpresa.Codigo,
            ClaseConceptoNomina.ProrrogaIncapacidadEnfermedadGeneralEPS.Codigo,
            ClaseConceptoNomina.VacacionesLiquidadas.Codigo,
            ClaseConceptoNomina.VacacionesLiquidadasSaldoInicial.Codigo,
            ClaseConceptoNomina.BonificacionesEnHoras.Codigo
            };

        /// <summary>
        /// Salary-type novelty classes: fees and commissions, overtime, salary allowance, salary
        /// bonuses, other income from the employment relation and commissions.
        /// </summary>
        public string[] NovedadesConceptosSalariales { get; set; } = new string[]
        {
        ClaseConceptoNomina.HonorariosComisionesYServicios.Codigo,
        ClaseConceptoNomina.HorasExtra.Codigo,
        ClaseConceptoNomina.AuxilioSalarial.Codigo,
        ClaseConceptoNomina.BonificacionesSalariales.Codigo,
        ClaseConceptoNomina.OtrosIngresosOriginadosRelacionLaboral.Codigo,
        ClaseConceptoNomina.Comisiones.Codigo
        };

        /// <summary>
        /// Novelty classes entered as an amount: advances, voluntary contributions, rents, settled
        /// severance and interest, garnishments, loans, transport allowance and the matching
        /// retention classes.
        /// </summary>
        public string[] NovedadesDeValor { get; set; } =
            new string[]{
            ClaseConceptoNomina.PagoDeAnticipoDeNominaAlTrabajador.Codigo,
            ClaseConceptoNomina.AportesVoluntariosAFondosAFC.Codigo,
            ClaseConceptoNomina.AporteVoluntarioNOFondosDePensiones.Codigo,
            ClaseConceptoNomina.Arrendamientos.Codigo,
            ClaseConceptoNomina.BonificacionesSalariales.Codigo,
            ClaseConceptoNomina.CesantiasLiquidadas.Codigo,
            ClaseConceptoNomina.Comisiones.Codigo,
            ClaseConceptoNomina.Embargos.Codigo,
            ClaseConceptoNomina.Fletes.Codigo,
            ClaseConceptoNomina.FondoSolidaridadPensional.Codigo,
            ClaseConceptoNomina.GastosRepresentacion.Codigo,
            ClaseConceptoNomina.HonorariosComisionesYServicios.Codigo,
            ClaseConceptoNomina.InteresesCesantiasLiquidados.Codigo,
            ClaseConceptoNomina.InteresesYRendimientosFinancieros.Codigo,
            ClaseConceptoNomina.LoteriasRifasApuestasSimilares.Codigo,
            ClaseConceptoNomina.OtrosIngresosOriginadosRelacionLaboral.Codigo,
            ClaseConceptoNomina.OtrosNOOriginadosRelacionLaboral.Codigo,
            ClaseConceptoNomina.Seguros.Codigo,
            ClaseConceptoNomina.AuxilioDeTransporte.Codigo,
            ClaseConceptoNomina.Prestamos.Codigo,
            ClaseConceptoNomina.RetencionArrendamientos.Codigo,
            ClaseConceptoNomina.RetencionEnLaFuenteSalariosYOtrosLaborales.Codigo,
            ClaseConceptoNomina.RetencionHonorariosComisionesYServicios.Codigo,
            ClaseConceptoNomina.RetencionInteresesYRendimientosFinancieros.Codigo,
            ClaseConceptoNomina.RetencionLoteriasRifasApuestasSimilares.Codigo,
            ClaseConceptoNomina.RetencionOtrosNOOriginadosRelacionLaboral.Codigo
            };

        /// <summary>
        /// Novelty classes tied to a contract. The list mixes value items, such as loans, rents and
        /// retentions, with incapacity, leave and overtime classes.
        /// </summary>
        public string[] NovedadesDeContrato { get; set; } =
            new string[]{
            ClaseConceptoNomina.PagoDeAnticipoDeNominaAlTrabajador.Codigo,
            ClaseConceptoNomina.AportesVoluntariosAFondosAFC.Codigo,
            ClaseConceptoNomina.AporteVoluntarioNOFondosDePensiones.Codigo,
            ClaseConceptoNomina.Arrendamientos.Codigo,
            ClaseConceptoNomina.Embargos.Codigo,
            ClaseConceptoNomina.Fletes.Codigo,
            ClaseConceptoNomina.InteresesYRendimientosFinancieros.Codigo,
            ClaseConceptoNomina.OtrosIngresosOriginadosRelacionLaboral.Codigo,
            ClaseConceptoNomina.OtrosNOOriginadosRelacionLaboral.Codigo,
            ClaseConceptoNomina.Prestamos.Codigo,
            ClaseConceptoNomina.IncapacidadEnfermedadGeneral.Codigo,
            ClaseConceptoNomina.IncapacidadEnfermedadGeneralEmpresa.Codigo,
            ClaseConceptoNomina.IncapacidadEnfermedadGeneralEPS.Codigo,
            ClaseConceptoNomina.IncapacidadEnfermedadProfesionalARP.Codigo,
            ClaseConceptoNomina.IncapacidadEnfermedadProfesionalEmpresa.Codigo,
            ClaseConceptoNomina.LicenciaMaternidadPaternidad.Codigo,
            ClaseConceptoNomina.HorasExtra.Codigo,
            ClaseConceptoNomina.LicenciaOComisionRemunerada.Codigo,
            ClaseConceptoNomina.LicenciaSuspensionOComisionNoRemunerada.Codigo,
            ClaseConceptoNomina.ProrrogaIncapacidadEnfermedadGeneralEmpresa.Codigo,
            ClaseConceptoNomina.ProrrogaIncapacidadEnfermedadGeneralEPS.Codigo,
            ClaseConceptoNomina.GastosRepresentacion.Codigo,
            ClaseConceptoNomina.HonorariosComisionesYServicios.Codigo,
            ClaseConceptoNomina.LoteriasRifasApuestasSimilares.Codigo,
            ClaseConceptoNomina.RetencionArrendamientos.Codigo,
            ClaseConceptoNomina.RetencionEnLaFuenteSalariosYOtrosLaborales.Codigo,
            ClaseConceptoNomina.Seguros.Codigo,
            ClaseConceptoNomina.RetencionHonorariosComisionesYServicios.Codigo,
            ClaseConceptoNomina.RetencionInteresesYRendimientosFinancieros.Codigo,
            ClaseConceptoNomina.RetencionLoteriasRifasApuestasSimilares.Codigo,
            ClaseConceptoNomina.RetencionOtrosNOOriginadosRelacionLaboral.Codigo
            };

        /// <summary>
        /// Novelty classes that carry dates: incapacities and their prórrogas, leaves, liquidated
        /// vacations, salary and work-centre variations, EPS/AFP transfers, suspension, part-time,
        /// IBC and hours variations.
        /// </summary>
        public string[] NovedadesDeFecha { get; set; } = new string[]
        {
        ClaseConceptoNomina.IncapacidadEnfermedadGeneral.Codigo,
        ClaseConceptoNomina.IncapacidadEnfermedadGeneralEmpresa.Codigo,
        ClaseConceptoNomina.IncapacidadEnfermedadGeneralEPS.Codigo,
        ClaseConceptoNomina.IncapacidadEnfermedadProfesionalARP.Codigo,
        ClaseConceptoNomina.IncapacidadEnfermedadProfesionalEmpresa.Codigo,
        ClaseConceptoNomina.ProrrogaIncapacidadEnfermedadGeneralEmpresa.Codigo,
        ClaseConceptoNomina.ProrrogaIncapacidadEnfermedadGeneralEPS.Codigo,
        ClaseConceptoNomina.LicenciaMaternidadPaternidad.Codigo,
        ClaseConceptoNomina.LicenciaOComisionRemunerada.Codigo,
        ClaseConceptoNomina.VacacionesLiquidadas.Codigo,
        ClaseConceptoNomina.VacacionesLiquidadasFactorPrestacional.Codigo,
        ClaseConceptoNomina.VacacionesLiquidadasPagadasEnDinero.Codigo,
        ClaseConceptoNomina.VacacionesLiquidadasSaldoInicial.Codigo,
        ClaseConceptoNomina.VariacionPermanenteDeSalario.Codigo,
        ClaseConceptoNomina.VariacionTransitoriaDeSalario.Codigo,
        ClaseConceptoNomina.VariacionCentroDeTrabajo.Codigo,
        ClaseConceptoNomina.TrasladoDesdeOtraEPS.Codigo,
        ClaseConceptoNomina.TrasladoAOtraEPS.Codigo,
        ClaseConceptoNomina.TrasladoDesdeOtraAFP.Codigo,
        ClaseConceptoNomina.TrasladoAOtraAFP.Codigo,
        ClaseConceptoNomina.SuspensionTemporalContratoTrabajo.Codigo,
        ClaseConceptoNomina.IncapacidadNoRemunerada.Codigo,
        ClaseConceptoNomina.LicenciaSuspensionOComisionNoRemunerada.Codigo,
        ClaseConceptoNomina.ComisionDeServicios.Codigo,
        ClaseConceptoNomina.InicioResidenciaEnElExterior.Codigo,
        ClaseConceptoNomina.TiempoParcial.Codigo,
        ClaseConceptoNomina.VariacionIBCParafiscales.Codigo,
        ClaseConceptoNomina.VariacionHorasLaboradas.Codigo
        };

        /// <summary>
        /// The five general-illness incapacity classes: the base, empresa and EPS variants and both
        /// prórrogas.
        /// </summary>
        public string[] ConceptosIncapacidadEnfermedadGral = new string[]
        {
        ClaseConceptoNomina.IncapacidadEnfermedadGeneral.Codigo,
        ClaseConceptoNomina.IncapacidadEnfermedadGeneralEmpresa.Codigo,
        ClaseConceptoNomina.IncapacidadEnfermedadGeneralEPS.Codigo,
        ClaseConceptoNomina.ProrrogaIncapacidadEnfermedadGeneralEmpresa.Codigo,
        ClaseConceptoNomina.ProrrogaIncapacidadEnfermedadGeneralEPS.Codigo
        };

        /// <summary>
        /// The two occupational-illness incapacity classes, ARP and empresa.
        /// </summary>
        public string[] ConceptosIncapacidadRiesgosLaborales = new string[]
        {
        ClaseConceptoNomina.IncapacidadEnfermedadProfesionalARP.Codigo,
        ClaseConceptoNomina.IncapacidadEnfermedadProfesionalEmpresa.Codigo
        };

        /// <summary>
        /// Holds only the OtrosIngresosOriginadosRelacionLaboral code.
        /// </summary>
        public string[] OtrosIngresosRelacionLaboral = new string[]
        {
        ClaseConceptoNomina.OtrosIngresosOriginadosRelacionLaboral.Codigo
        };

        /// <summary>
        /// Holds only the OtrosNOOriginadosRelacionLaboral code.
        /// </summary>
        public string[] OtrosIngresosNoRelacionLaboral = new string[]
        {
        ClaseConceptoNomina.OtrosNOOriginadosRelacionLaboral.Codigo
        };

        /// <summary>
        /// Joins the general-illness and occupational-illness arrays above, then adds
        /// LicenciaMaternidadPaternidad and IncapacidadLaboral.
        /// </summary>
        public string[] ConceptosIncapacidades = new string[]{
        ClaseConceptoNomina.IncapacidadEnfermedadGeneral.Codigo,
        ClaseConceptoNomina.IncapacidadEnfermedadGeneralEmpresa.Codigo,
        ClaseConceptoNomina.IncapacidadEnfermedadGeneralEPS.Codigo,
        ClaseConceptoNomina.ProrrogaIncapacidadEnfermedadGeneralEmpresa.Codigo,
        ClaseConceptoNomina.ProrrogaIncapacidadEnfermedadGeneralEPS.Codigo,
        ClaseConceptoNomina.IncapacidadEnfermedadProfesionalARP.Codigo,
        ClaseConceptoNomina.IncapacidadEnfermedadProfesionalEmpresa.Codigo,
        ClaseConceptoNomina.LicenciaMaternidadPaternidad.Codigo,
        ClaseConceptoNomina.IncapacidadLaboral.Codigo };


        /// <summary>
        /// Voluntary-contribution classes: AFC funds, pension funds, non-pension-fund contributions
        /// and the generic AporteVoluntario.
        /// </summary>
        public string[] ConceptosAportesVoluntarios = new string[]
        {
        ClaseConceptoNomina.AportesVoluntariosAFondosAFC.Codigo,
        ClaseConceptoNomina.AportesVoluntariosAFondosDePensiones.Codigo,
        ClaseConceptoNomina.AporteVoluntarioNOFondosDePensiones.Codigo,
        ClaseConceptoNomina.AporteVoluntario.Codigo
        };

        /// <summary>
        /// Employer and worker health and pension classes. It equals ConceptosSalud plus
        /// ConceptosPension.
        /// </summary>
        public string[] ConceptosAportesSaludYPension = new string[]{
        ClaseConceptoNomina.SaludEmpleador.Codigo,
        ClaseConceptoNomina.SaludTrabajador.Codigo,
        ClaseConceptoNomina.PensionEmpleador.Codigo,
        ClaseConceptoNomina.PensionTrabajador.Codigo,
        };

        /// <summary>
        /// ConceptosAportesSaludYPension extended with compensation fund, SENA, ESAP, MinEducacion,
        /// BienestarFamiliar and occupational-risk classes.
        /// </summary>
        public string[] ConceptosAportesSeguridadSocialYParafiscales = new string[]{
        ClaseConceptoNomina.SaludEmpleador.Codigo,
        ClaseConceptoNomina.SaludTrabajador.Codigo,
        ClaseConceptoNomina.PensionEmpleador.Codigo,
        ClaseConceptoNomina.PensionTrabajador.Codigo,
        ClaseConceptoNomina.CajaCompensacion.Codigo,
        ClaseConceptoNomina.SENA.Codigo,
        ClaseConceptoNomina.ESAP.Codigo,
        ClaseConceptoNomina.MinEducacion.Codigo,
        ClaseConceptoNomina.BienestarFamiliar.Codigo,
        ClaseConceptoNomina.RiesgosProfesionales.Codigo
        };

        /// <summary>
        /// Employer and worker pension classes only.
        /// </summary>
        public string[] ConceptosPension = new string[]{
        ClaseConceptoNomina.PensionEmpleador.Codigo,
        ClaseConceptoNomina.PensionTrabajador.Codigo
        };

        /// <summary>
        /// Employer and worker health classes only.
        /// </summary>
        public string[] ConceptosSalud = new string[]{
        ClaseConceptoNomina.SaludEmpleador.Codigo,
        ClaseConceptoNomina.SaludTrabajador.Codigo
        };

        /// <summary>
        /// Holds only the CajaCompensacion code.
        /// </summary>
        public string[] ConceptosCaja = new string[]{
        ClaseConceptoNomina.CajaCompensacion.Codigo
        };

        /// <summary>
        /// Holds only the RiesgosProfesionales code.
        /// </summary>
        public string[] ConceptosRiesgos = new string[]{
        ClaseConceptoNomina.RiesgosProfesionales.Codigo
        };

        /// <summary>
        /// Leave, incapacity, liquidated-vacation and AporteVoluntarioNOFondosDePensiones classes.
        /// Compared with ConceptosParaPlanoAportesParte4, it has
        /// AporteVoluntarioNOFondosDePensiones in place of IncapacidadEnfermedadGeneralEmpresa.
        /// </summary>
        public string[] ConceptosExcluidosParaPlanoAportesParte1 = new string[]{
        ClaseConceptoNomina.LicenciaOComisionRemunerada.Codigo,
        ClaseConceptoNomina.ProrrogaIncapacidadEnfermedadGeneralEmpresa.Codigo,
        ClaseConceptoNomina.IncapacidadEnfermedadGeneralEPS.Codigo,
        ClaseConceptoNomina.ProrrogaIncapacidadEnfermedadGeneralEPS.Codigo,
        ClaseConceptoNomina.IncapacidadEnfermedadGeneral.Codigo,
        ClaseConceptoNomina.LicenciaSuspensionOComisionNoRemunerada.Codigo,
        ClaseConceptoNomina.IncapacidadEnfermedadProfesionalARP.Codigo,
        ClaseConceptoNomina.IncapacidadEnfermedadProfesionalEmpresa.Codigo,
        ClaseConceptoNomina.AporteVoluntarioNOFondosDePensiones.Codigo,
        ClaseConceptoNomina.VacacionesLiquidadas.Codigo,
        ClaseConceptoNomina.LicenciaMaternidadPaternidad.Codigo
        };

        /// <summary>
        /// Employer-side contribution classes (caja, SENA, BienestarFamiliar, employer health and
        /// pension, risks) plus Salario.
        /// </summary>
        public string[] ConceptosIncuirAunqueSeanNovedadesParaPlanoAportesParte2 = new string[]{
        ClaseConceptoNomina.CajaCompensacion.Codigo,
        ClaseConceptoNomina.SENA.Codigo,
        ClaseConceptoNomina.BienestarFamiliar.Codigo,
        ClaseConceptoNomina.SaludEmpleador.Codigo,
        ClaseConceptoNomina.PensionEmpleador.Codigo,
        ClaseConceptoNomina.RiesgosProfesionales.Codigo,
        ClaseConceptoNomina.Salario.Codigo
        };

        /// <summary>
        /// Absence classes: incapacities and their prórrogas, both leave kinds,
        /// maternity/paternity, the three liquidated-vacation classes and IncapacidadLaboral.
        /// </summary>
        public string[] ClasesConceptoNomiAusencias { get; set; } = new string[]
        {
            ClaseConceptoNomina.IncapacidadEnfermedadGeneralEmpresa.Codigo,
            ClaseConceptoNomina.IncapacidadEnfermedadGeneral.Codigo,
            ClaseConceptoNomina.IncapacidadEnfermedadGeneralEPS.Codigo,
            ClaseConceptoNomina.LicenciaMaternidadPaternidad.Codigo,
            ClaseConceptoNomina.IncapacidadEnfermedadProfesionalARP.Codigo,
            ClaseConceptoNomina.IncapacidadEnfermedadProfesionalEmpresa.Codigo,
            ClaseConceptoNomina.LicenciaSuspensionOComisionNoRemunerada.Codigo,
            ClaseConceptoNomina.LicenciaOComisionRemunerada.Codigo,
            ClaseConceptoNomina.VacacionesLiquidadas.Codigo,
            ClaseConceptoNomina.VacacionesLiquidadasFactorPrestacional.Codigo,
            ClaseConceptoNomina.VacacionesLiquidadasPagadasEnDinero.Codigo,
            ClaseConceptoNomina.ProrrogaIncapacidadEnfermedadGeneralEmpresa.Codigo,
            ClaseConceptoNomina.ProrrogaIncapacidadEnfermedadGeneralEPS.Codigo,
            ClaseConceptoNomina.IncapacidadLaboral.Codigo
        };

        /// <summary>
        /// The widest contribution list. It combines absence and vacation classes with health,
        /// pension, risk and parafiscal contribution classes, including the worker health class but
        /// not the worker pension class.
        /// </summary>
        public string[] ConceptosNovedadesParaPlanoAportesParte3 = new string[]{
        ClaseConceptoNomina.LicenciaOComisionRemunerada.Codigo,
        ClaseConceptoNomina.IncapacidadEnfermedadGeneralEmpresa.Codigo,
        ClaseConceptoNomina.ProrrogaIncapacidadEnfermedadGeneralEmpresa.Codigo,
        ClaseConceptoNomina.IncapacidadEnfermedadGeneralEPS.Codigo,
        ClaseConceptoNomina.ProrrogaIncapacidadEnfermedadGeneralEPS.Codigo,
        ClaseConceptoNomina.IncapacidadEnfermedadGeneral.Codigo,
        ClaseConceptoNomina.LicenciaSuspensionOComisionNoRemunerada.Codigo,
        ClaseConceptoNomina.IncapacidadEnfermedadProfesionalARP.Codigo,
        ClaseConceptoNomina.IncapacidadEnfermedadProfesionalEmpresa.Codigo,
        ClaseConceptoNomina.LicenciaMaternidadPaternidad.Codigo,
        ClaseConceptoNomina.VacacionesLiquidadas.Codigo,
        ClaseConceptoNomina.AporteVoluntarioNOFondosDePensiones.Codigo,
        ClaseConceptoNomina.VacacionesLiquidadasPagadasEnDinero.Codigo,
        ClaseConceptoNomina.RiesgosProfesionales.Codigo,
        ClaseConceptoNomina.PensionEmpleador.Codigo,
        ClaseConceptoNomina.SaludEmpleador.Codigo,
        ClaseConceptoNomina.SaludTrabajador.Codigo,
        ClaseConceptoNomina.CajaCompensacion.Codigo,
        ClaseConceptoNomina.SENA.Codigo,
        ClaseConceptoNomina.ESAP.Codigo,
        ClaseConceptoNomina.BienestarFamiliar.Codigo,
        ClaseConceptoNomina.MinEducacion.Codigo,
        ClaseConceptoNomina.IncapacidadLaboral.Codigo
        };

        /// <summary>
        /// Leave, incapacity and VacacionesLiquidadas classes. It differs from
        /// ConceptosExcluidosParaPlanoAportesParte1 only by IncapacidadEnfermedadGeneralEmpresa in
        /// place of the voluntary non-pension-fund contribution.
        /// </summary>
        public string[] ConceptosParaPlanoAportesParte4 = new string[]{
        ClaseConceptoNomina.LicenciaOComisionRemunerada.Codigo,
        ClaseConceptoNomina.IncapacidadEnfermedadGeneralEmpresa.Codigo,
        ClaseConceptoNomina.ProrrogaIncapacidadEnfermedadGeneralEmpresa.Codigo,
        ClaseConceptoNomina.IncapacidadEnfermedadGeneralEPS.Codigo,
        ClaseConceptoNomina.ProrrogaIncapacidadEnfermedadGeneralEPS.Codigo,
        ClaseConceptoNomina.IncapacidadEnfermedadGeneral.Codigo,
        ClaseConceptoNomina.LicenciaSuspensionOComisionNoRemunerada.Codigo,
        ClaseConceptoNomina.IncapacidadEnfermedadProfesionalARP.Codigo,
        ClaseConceptoNomina.IncapacidadEnfermedadProfesionalEmpresa.Codigo,
        ClaseConceptoNomina.VacacionesLiquidadas.Codigo,
        ClaseConceptoNomina.LicenciaMaternidadPaternidad.Codigo
        };

        /// <summary>
        /// Informative classes: Ingreso, Retiro, EPS/AFP transfers, salary and centre variations,
        /// Correcciones, suspension, unpaid incapacity and leave, part-time, IBC and hours
        /// variations, and Nota.
        /// </summary>
        public string[] ConceptosInformativos = new string[]{
        ClaseConceptoNomina.Ingreso.Codigo,
        ClaseConceptoNomina.Retiro.Codigo,
        ClaseConceptoNomina.TrasladoDesdeOtraEPS.Codigo,
        ClaseConceptoNomina.TrasladoAOtraEPS.Codigo,
        ClaseConceptoNomina.TrasladoDesdeOtraAFP.Codigo,
        ClaseConceptoNomina.TrasladoAOtraAFP.Codigo,
        ClaseConceptoNomina.VariacionPermanenteDeSalario.Codigo,
        ClaseConceptoNomina.Correcciones.Codigo,
        ClaseConceptoNomina.VariacionTransitoriaDeSalario.Codigo,
        ClaseConceptoNomina.SuspensionTemporalContratoTrabajo.Codigo,
        ClaseConceptoNomina.AporteVoluntario.Codigo,
        ClaseConceptoNomina.VariacionCentroDeTrabajo.Codigo,
        ClaseConceptoNomina.IncapacidadNoRemunerada.Codigo,
        ClaseConceptoNomina.LicenciaSuspensionOComisionNoRemunerada.Codigo,
        ClaseConceptoNomina.ComisionDeServicios.Codigo,
        ClaseConceptoNomina.InicioResidenciaEnElExterior.Codigo,
        ClaseConceptoNomina.TiempoParcial.Codigo,
        ClaseConceptoNomina.VariacionIBCParafiscales.Codigo,
        ClaseConceptoNomina.VariacionHorasLaboradas.Codigo,
        ClaseConceptoNomina.Nota.Codigo
        };

        /// <summary>
        /// The three liquidated-vacation classes: plain, paid in money and factor prestacional.
        /// </summary>
        public string[] ConceptosVacaciones = new string[]{
        ClaseConceptoNomina.VacacionesLiquidadas.Codigo,
        ClaseConceptoNomina.VacacionesLiquidadasPagadasEnDinero.Codigo,
        ClaseConceptoNomina.VacacionesLiquidadasFactorPrestacional.Codigo
        };

        /// <summary>
        /// Classes settled at the end: liquidated severance, its interest, liquidated prima,
        /// BonificacionesEnHoras and the three liquidated-vacation classes.
        /// </summary>
        public string[] conceptosLiquidablesFinales = new string[]
        {
        ClaseConceptoNomina.CesantiasLiquidadas.Codigo,
        ClaseConceptoNomina.InteresesCesantiasLiquidados.Codigo,
        ClaseConceptoNomina.PrimaLiquidada.Codigo,
        ClaseConceptoNomina.BonificacionesEnHoras.Codigo,
        ClaseConceptoNomina.VacacionesLiquidadas.Codigo,
        ClaseConceptoNomina.VacacionesLiquidadasFactorPrestacional.Codigo,
        ClaseConceptoNomina.VacacionesLiquidadasPagadasEnDinero.Codigo
        };


        /// <summary>
        /// Fixed concept classes. GetConceptosnomiSinConceptosFijos reads this array through
        /// UOW.ConceptoNominaRepo, not through the instance it runs on, so edits must target that
        /// repository's copy.
        /// </summary>
        public string[] ConceptosFijos = {
        ClaseConceptoNomina.SaludEmpleador.Codigo,
        ClaseConceptoNomina.SaludTrabajador.Codigo,
        ClaseConceptoNomina.PensionEmpleador.Codigo,
        ClaseConceptoNomina.PensionJubilacionVejezInvalidez.Codigo,
        ClaseConceptoNomina.PensionTrabajador.Codigo,
        ClaseConceptoNomina.PrimaCausada.Codigo,
        ClaseConceptoNomina.RiesgosProfesionales.Codigo,
        ClaseConceptoNomina.Salario.Codigo,
        ClaseConceptoNomina.SENA.Codigo,
        ClaseConceptoNomina.VacacionesCausadas.Codigo,
        ClaseConceptoNomina.CajaCompensacion.Codigo,
        ClaseConceptoNomina.PrestamosPorCuotas.Codigo
        };


        /// <summary>
        /// Classes counted as salary: Salario, overtime, commissions, paid incapacities and leaves,
        /// the liquidated vacations, prórrogas and other income from the employment relation.
        /// </summary>
        public string[] ClasesConceptoNomiSalario { get; set; } = new string[]
        {
            ClaseConceptoNomina.Salario.Codigo,
            ClaseConceptoNomina.HorasExtra.Codigo,
            ClaseConceptoNomina.Comisiones.Codigo,
            ClaseConceptoNomina.ComisionDeServicios.Codigo,
            ClaseConceptoNomina.IncapacidadEnfermedadGeneral.Codigo,
            ClaseConceptoNomina.IncapacidadEnfermedadGeneralEPS.Codigo,
            ClaseConceptoNomina.LicenciaMaternidadPaternidad.Codigo,
            ClaseConceptoNomina.IncapacidadEnfermedadProfesionalARP.Codigo,
            ClaseConceptoNomina.IncapacidadEnfermedadProfesionalEmpresa.Codigo,
            ClaseConceptoNomina.IncapacidadEnfermedadGeneralEmpresa.Codigo,
            ClaseConceptoNomina.LicenciaOComisionRemunerada.Codigo,
            ClaseConceptoNomina.VacacionesLiquidadas.Codigo,
            ClaseConceptoNomina.VacacionesLiquidadasFactorPrestacional.Codigo,
            ClaseConceptoNomina.VacacionesLiquidadasPagadasEnDinero.Codigo,
            ClaseConceptoNomina.ProrrogaIncapacidadEnfermedadGeneralEmpresa.Codigo,
            ClaseConceptoNomina.ProrrogaIncapacidadEnfermedadGeneralEPS.Codigo,
            ClaseConceptoNomina.OtrosIngresosOriginadosRelacionLaboral.Codigo
        };

        /// <summary>
        /// Liquidated severance, prima and severance-interest classes.
        /// </summary>
        public string[] ClasesConceptoPrestaciones { get; set; } = new string[]
        {
            ClaseConceptoNomina.CesantiasLiquidadas.Codigo,
            ClaseConceptoNomina.PrimaLiquidada.Codigo,
            ClaseConceptoNomina.InteresesCesantiasLiquidados.Codigo
        };

        /// <summary>
        /// ClasesConceptoPrestaciones plus VacacionesLiquidadas and
        /// VacacionesLiquidadasPagadasEnDinero. It does not include the factor-prestacional
        /// vacation class.
        /// </summary>
        public string[] ClasesConceptoPrestacionesYVacaciones { get; set; } = new string[]
        {
            ClaseConceptoNomina.CesantiasLiquidadas.Codigo,
            ClaseConceptoNomina.PrimaLiquidada.Codigo,
            ClaseConceptoNomina.InteresesCesantiasLiquidados.Codigo,
            ClaseConceptoNomina.VacacionesLiquidadas.Codigo,
            ClaseConceptoNomina.VacacionesLiquidadasPagadasEnDinero.Codigo
        };

        /// <summary>
        /// Absence classes, including IncapacidadNoRemunerada and
        /// BeneficioIncapacidadTransitoriaNOSalarial. Most of them are also listed in
        /// NovedadesAfectanTiempoLaboral.
        /// </summary>
        public string[] ClasesConceptosAusentismosNoAfectanTiempoLaboral { get; set; } = new string[]
        {
            ClaseConceptoNomina.VacacionesLiquidadas.Codigo,
            ClaseConceptoNomina.IncapacidadEnfermedadGeneralEPS.Codigo,
            ClaseConceptoNomina.IncapacidadEnfermedadGeneral.Codigo,
            ClaseConceptoNomina.ProrrogaIncapacidadEnfermedadGeneralEPS.Codigo,
            ClaseConceptoNomina.ProrrogaIncapacidadEnfermedadGeneralEmpresa.Codigo,
            ClaseConceptoNomina.LicenciaMaternidadPaternidad.Codigo,
            ClaseConceptoNomina.IncapacidadEnfermedadProfesionalARP.Codigo,
            ClaseConceptoNomina.IncapacidadEnfermedadProfesionalEmpresa.Codigo,
            ClaseConceptoNomina.LicenciaOComisionRemunerada.Codigo,
            ClaseConceptoNomina.IncapacidadNoRemunerada.Codigo,
            ClaseConceptoNomina.IncapacidadLaboral.Codigo,
            ClaseConceptoNomina.BeneficioIncapacidadTransitoriaNOSalarial.Codigo,
             ClaseConceptoNomina.IncapacidadEnfermedadGeneralEmpresa.Codigo
        };

        #endregion

        /// <summary>
        /// Hands the unit of work to the base repository, which supplies the DC context and UOW
        /// used by the methods below.
        /// </summary>
        public ConceptoNominaRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        /// <summary>
        /// Returns concepts that can still be assigned, ordered by codigo, as ConceptonominaResult
        /// rows built in a single database query.
        /// </summary>
        public List<ConceptonominaResult> GetConceptosnomiSinConceptosFijos()
        {
            // A concept is dropped when its class is in ConceptosFijos, when its code is already
            // used by a conceptofijo row with no contract whose concept class is not Prestamos, or
            // when its class is DevengoBaseCalculoAusenciasNoRemuneradas. Conceptofijo rows tied
            // to a contract, or to a Prestamos concept, therefore do not hide a concept.
            return (from q in DC.conceptonomina
                    where !this.UOW.ConceptoNominaRepo.ConceptosFijos.Contains(q.clase)
                    & !DC.conceptofijo.Where(cf => cf.conceptonomina.clase != ClaseConceptoNomina.Prestamos.Codigo && cf.contratoID == null).Select(cf => cf.conceptonominaID).Contains(q.codigo)
                    && q.clase != ClaseConceptoNomina.DevengoBaseCalculoAusenciasNoRemuneradas.Codigo
                    orderby q.codigo
                    select new ConceptonominaResult()
                    {
                        // The formula and tercero values read through navigation properties are
                        // turned into joins by EF Core inside this projection, so no Include is
                        // needed here.
                        codigo = q.codigo,
                        nombre = q.nombre,
                        clase = q.clase,
                        SubClase = q.subclase,
                        tipo = q.tipo,
                        formulaID = q.formulaID,
                        codigoformula = q.formula.codigo,
                        nomformula = q.formula.nombre,
                        terceroID = q.terceroID,
                        nomtercero = q.tercero.nombrecompleto,
                        tipofondo = q.tipofondo,
                        conceptonomina = q,
                        varbase = q.varbase,
                        varporcen = q.varporcen,
                        exportplantillanovedades = q.exportplantillanovedades,
                        exportplantillaconcefijos = q.exportplantillaconcefijos
                    }).ToList();
        }

        /// <summary>
        /// Builds ConceptonominaResult rows with each concept's dependent concepts attached. A null
        /// claseconcep, a null or false AplicaPorAusentismo and a null or empty conceptonominaID
        /// each leave that filter off.
        /// </summary>
        public List<ConceptonominaResult> GetConceptosnomiResult(string claseconcep = null, string conceptonominaID = null, bool? AplicaPorAusentismo = false)
        {
            // Pulls every concept with its formula, the formula's itformulas and its tercero into
            // memory. All filtering and joining below runs in LINQ to Objects against this list,
            // not in SQL.
            List<conceptonomina> conceptosNominaList = DC.conceptonomina.Include(t => t.formula)
                                                     .ThenInclude(t => t.itformulas)
                                                     .Include(t => t.tercero)
                                                     .Select(q => q).ToList();

            // For each concept with a non-empty conceptosdependientes text, splits it on ", " or
            // "," and keeps the loaded concepts whose codigo is one of the pieces. For example,
            // "10, 20,30" gives 10, 20 and 30. Codes with no matching concept are silently
            // dropped, and other spacing such as "10 ,20" leaves "10 " untrimmed, so it does not
            // match. The result follows the order of the loaded list, not the text.
            var pp = conceptosNominaList.Where(q => q.conceptosdependientes != null && q.conceptosdependientes != "")
                .Select(q => new
                {
                    conceptoNomiPadreID = q.codigo,
                    conceptosdependientes = conceptosNominaList.Where(cn => q.conceptosdependientes.Split(new string[] { ", ", "," }, StringSplitOptions.RemoveEmptyEntries).Contains(cn.codigo)).ToList()
                }).ToList();

            // GroupJoin followed by SelectMany with DefaultIfEmpty acts as a left outer join. A
            // concept with no dependents still yields one row, with cd null, and a concept matched
            // by several pp entries with the same codigo yields one row per entry.
            var query = conceptosNominaList.GroupJoin
                       (
                         pp,
                         cn => cn.codigo,
                         cd0 => cd0.conceptoNomiPadreID,
                         (cn, gCd) => new { cn, gCd }
                       )
                       .SelectMany(c => c.gCd.DefaultIfEmpty(),
                           (c, cd) => new { c.cn, formu = c.cn.formula, terceconcep = c.cn.tercero, cd });

            // claseconcep is a single string, so Contains here is a substring test. Passing "A,B"
            // keeps concepts whose clase is "A" or "B", and also any clase that occurs inside that
            // text.
            if (claseconcep != null)
            {
                query = query.Where(q => claseconcep.Contains(q.cn.clase));
            }

            // GetValueOrDefault turns a null argument into false, so only an explicit true limits
            // the result to concepts with aplicaporausentismo set.
            if (AplicaPorAusentismo.GetValueOrDefault())
            {
                query = query.Where(q => q.cn.aplicaporausentismo);
            }

            // Narrows the result to one concept code. The other filters still apply, so the list
            // can come back empty.
            if (!string.IsNullOrEmpty(conceptonominaID))
            {
                query = query.Where(q => q.cn.codigo == conceptonominaID);
            }

            // Orders by codigo and copies the in-memory fields. ConceptosDependientes stays null
            // when the concept had no dependents, and nomtercero stays null when it has no
            // tercero.
            return (query.OrderBy(q => q.cn.codigo)
                .Select(q => new ConceptonominaResult()
                {
                    conceptonomina = q.cn,
                    codigo = q.cn.codigo,
                    nombre = q.cn.nombre,
                    clase = q.cn.clase,
                    SubClase = q.cn.subclase,
                    tipo = q.cn.tipo,
                    formulaID = q.cn.formulaID,
                    codigoformula = q.formu.codigo,
                    nomformula = q.formu.nombre,
                    terceroID = q.cn.terceroID != null ? q.cn.terceroID : null,
                    nomtercero = q.terceconcep != null ? q.terceconcep.nombrecompleto : null,
                    tipofondo = q.cn.tipofondo,
                    ConceptosDependientes = q.cd != null ? q.cd.conceptosdependientes : null,
                    aplicarredondeoparticular = q.cn.aplicarredondeoparticular,
                    formulaparticularredondeo = q.cn.formulaparticularredondeo,
                    factorparticularredondeo = q.cn.factorparticularredondeo,
                    aplicarredondeoparticularbase = q.cn.aplicarredondeoparticularbase,
                    formulaparticularredondeobase = q.cn.formulaparticularredondeobase,
                    factorparticularredondeobase = q.cn.factorparticularredondeobase,
                    varbase = q.cn.varbase,
                    varporcen = q.cn.varporcen,
                    exportplantillanovedades = q.cn.exportplantillanovedades,
                    exportplantillaconcefijos = q.cn.exportplantillaconcefijos
                }).ToList());

        }

        /// <summary>
        /// Returns every ctasconceptonomi row without filter or ordering.
        /// </summary>
        public List<ctasconceptonomi> GetCtasConceptoNomi()
        {
            return (from cn in DC.ctasconceptonomi
                    select cn).ToList().ToList();
        }

        /// <summary>
        /// Copies a concept and its account rows under codigonuevo and nombrenuevo, then saves
        /// them. Any failure is rethrown as ApplicationException with the original exception as its
        /// inner exception.
        /// </summary>
        public conceptonomina Duplicar(conceptonomina conceptoNominaOrigen, string codigonuevo, string nombrenuevo)
        {
            try
            {
                // The account collection must be loaded before cloning. Otherwise the copied
                // collection may be empty or partial, and the new concept would be saved without
                // its accounts.
                DC.Entry(conceptoNominaOrigen).Collection(t => t.ctasconceptonomis).Load();

                foreach (ctasconceptonomi ctacn in conceptoNominaOrigen.ctasconceptonomis)
                {
                    // Reloading each account row overwrites its tracked values with the database
                    // values, so the copy reflects stored data rather than unsaved edits made in
                    // this context.
                    DC.Entry(ctacn).Reload();
                }

                // The clone keeps the source's key values, and codigo is then replaced so that the
                // copy is keyed by the new code.
                conceptonomina nuevoConceptoNomina = conceptoNominaOrigen.Clone(clonarPK: true);

                // Clones the loaded account rows separately; they are attached to the new
                // concept's collection below.
                List<ctasconceptonomi> ctasConceptosNominaNuevos = conceptoNominaOrigen.ctasconceptonomis.Clone(clonarPK: true).ToList();

                nuevoConceptoNomina.codigo = codigonuevo;
                nuevoConceptoNomina.nombre = nombrenuevo;
                nuevoConceptoNomina.ctasconceptonomis = ctasConceptosNominaNuevos;

                // Resetting each copied account id to 0, the default key value, makes the rows
                // insert as new records instead of colliding with the source rows, whose ids the
                // clone carried over.
                foreach (ctasconceptonomi ctaConcepNomiNuevo in nuevoConceptoNomina.ctasconceptonomis)
                {
                    ctaConcepNomiNuevo.id = 0;
                }

                // Adds the new concept, with the copied accounts reachable through its collection,
                // so that they are saved together.
                base.Add(nuevoConceptoNomina);

                // The new rows are written to the database here. Until this call succeeds, the
                // returned concept exists only in the context.
                BulkSaveChanges(false);

                return nuevoConceptoNomina;
            }
            catch (Exception ex)
            {
                // The original exception stays available as the inner exception for callers that
                // need the cause.
                throw new ApplicationException("Falló duplicar concepto de nómina", ex);
            }
        }
    }
}
