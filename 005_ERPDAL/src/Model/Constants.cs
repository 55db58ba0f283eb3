// Constantes y enumeraciones del ERP.
using System;
using System.Collections.Generic;

namespace ERP.Constants
{
    /// <summary>
    /// Members carry no explicit values, so they are numbered from 0 in declaration order: FVenta
    /// is 0, POS is 1, and so on up to NotaCreditoCxP at 9. Adding a member anywhere except the end
    /// shifts the numbers of the members after it, which changes any stored or compared integer
    /// form.
    /// </summary>
    public enum AplicaFpago
    {
        /// <summary>
        /// FVenta is 0, so it is also the value of default(AplicaFpago) and of any unset field of
        /// this type.
        /// </summary>
        FVenta,
        POS,
        PedidoVenta,
        FCompra,
        RCaja,
        CEgreso,
        RBOpago,
        CEBanco,
        NotaDebitoCxC,
        /// <summary>
        /// NotaCreditoCxP is 9 here but 4 in TipoPago; the two enums are separate, and casting
        /// between them maps numbers, not names.
        /// </summary>
        NotaCreditoCxP,
    }

    public static partial class AsegurableEntidadOperacion
    {
        /// <summary>
        /// Leer is an integer and CONSULTAR is a string, so one compares with int values and the
        /// other with text; they cannot stand in for each other.
        /// </summary>
        public const int Leer = 1;
        public const string CONSULTAR = "CONSULTAR";
    }

    public static partial class ClaseConceptoNomina
    {
        /// <summary>
        /// Each concept uses the same text for Codigo and Nombre and leaves Grupo unset, so Grupo
        /// is null. Constante does not override Equals, so two instances with the same code are
        /// different objects. When matching values read from data, compare Codigo, which is also
        /// what ToString returns.
        /// </summary>
        public static readonly Constante LicenciaSuspensionOComisionNoRemunerada = new Constante("LicenciaSuspensionOComisionNoRemunerada", "LicenciaSuspensionOComisionNoRemunerada");
        public static readonly Constante VacacionesCausadas = new Constante("VacacionesCausadas", "VacacionesCausadas");
        public static readonly Constante CesantiasCausadas = new Constante("CesantiasCausadas", "CesantiasCausadas");
        public static readonly Constante InteresesCesantiasCausados = new Constante("InteresesCesantiasCausados", "InteresesCesantiasCausados");
        public static readonly Constante PrimaCausada = new Constante("PrimaCausada", "PrimaCausada");
        public static readonly Constante BonificacionesEnHoras = new Constante("BonificacionesEnHoras", "BonificacionesEnHoras");
        public static readonly Constante IncapacidadEnfermedadGeneral = new Constante("IncapacidadEnfermedadGeneral", "IncapacidadEnfermedadGeneral");
        public static readonly Constante IncapacidadEnfermedadGeneralEmpresa = new Constante("IncapacidadEnfermedadGeneralEmpresa", "IncapacidadEnfermedadGeneralEmpresa");
        public static readonly Constante IncapacidadEnfermedadGeneralEPS = new Constante("IncapacidadEnfermedadGeneralEPS", "IncapacidadEnfermedadGeneralEPS");
        public static readonly Constante IncapacidadEnfermedadProfesionalARP = new Constante("IncapacidadEnfermedadProfesionalARP", "IncapacidadEnfermedadProfesionalARP");
        public static readonly Constante IncapacidadEnfermedadProfesionalEmpresa = new Constante("IncapacidadEnfermedadProfesionalEmpresa", "IncapacidadEnfermedadProfesionalEmpresa");
        public static readonly Constante LicenciaMaternidadPaternidad = new Constante("LicenciaMaternidadPaternidad", "LicenciaMaternidadPaternidad");
        public static readonly Constante LicenciaOComisionRemunerada = new Constante("LicenciaOComisionRemunerada", "LicenciaOComisionRemunerada");
        public static readonly Constante ProrrogaIncapacidadEnfermedadGeneralEmpresa = new Constante("ProrrogaIncapacidadEnfermedadGeneralEmpresa", "ProrrogaIncapacidadEnfermedadGeneralEmpresa");
        public static readonly Constante ProrrogaIncapacidadEnfermedadGeneralEPS = new Constante("ProrrogaIncapacidadEnfermedadGeneralEPS", "ProrrogaIncapacidadEnfermedadGeneralEPS");
        public static readonly Constante VacacionesLiquidadas = new Constante("VacacionesLiquidadas", "VacacionesLiquidadas");
        public static readonly Constante VacacionesLiquidadasSaldoInicial = new Constante("VacacionesLiquidadasSaldoInicial", "VacacionesLiquidadasSaldoInicial");
        public static readonly Constante HonorariosComisionesYServicios = new Constante("HonorariosComisionesYServicios", "HonorariosComisionesYServicios");
        public static readonly Constante HorasExtra = new Constante("HorasExtra", "HorasExtra");
        public static readonly Constante AuxilioSalarial = new Constante("AuxilioSalarial", "AuxilioSalarial");
        public static readonly Constante BonificacionesSalariales = new Constante("BonificacionesSalariales", "BonificacionesSalariales");
        public static readonly Constante OtrosIngresosOriginadosRelacionLaboral = new Constante("OtrosIngresosOriginadosRelacionLaboral", "OtrosIngresosOriginadosRelacionLaboral");
        public static readonly Constante Comisiones = new Constante("Comisiones", "Comisiones");
        public static readonly Constante PagoDeAnticipoDeNominaAlTrabajador = new Constante("PagoDeAnticipoDeNominaAlTrabajador", "PagoDeAnticipoDeNominaAlTrabajador");
        public static readonly Constante AportesVoluntariosAFondosAFC = new Constante("AportesVoluntariosAFondosAFC", "AportesVoluntariosAFondosAFC");
        public static readonly Constante AporteVoluntarioNOFondosDePensiones = new Constante("AporteVoluntarioNOFondosDePensiones", "AporteVoluntarioNOFondosDePensiones");
        public static readonly Constante Arrendamientos = new Constante("Arrendamientos", "Arrendamientos");
        public static readonly Constante CesantiasLiquidadas = new Constante("CesantiasLiquidadas", "CesantiasLiquidadas");
        public static readonly Constante Embargos = new Constante("Embargos", "Embargos");
        public static readonly Constante Fletes = new Constante("Fletes", "Fletes");
        public static readonly Constante FondoSolidaridadPensional = new Constante("FondoSolidaridadPensional", "FondoSolidaridadPensional");
        public static readonly Constante GastosRepresentacion = new Constante("GastosRepresentacion", "GastosRepresentacion");
        public static readonly Constante InteresesCesantiasLiquidados = new Constante("InteresesCesantiasLiquidados", "InteresesCesantiasLiquidados");
        public static readonly Constante InteresesYRendimientosFinancieros = new Constante("InteresesYRendimientosFinancieros", "InteresesYRendimientosFinancieros");
        public static readonly Constante LoteriasRifasApuestasSimilares = new Constante("LoteriasRifasApuestasSimilares", "LoteriasRifasApuestasSimilares");
        public static readonly Constante OtrosNOOriginadosRelacionLaboral = new Constante("OtrosNOOriginadosRelacionLaboral", "OtrosNOOriginadosRelacionLaboral");
        public static readonly Constante Seguros = new Constante("Seguros", "Seguros");
        public static readonly Constante AuxilioDeTransporte = new Constante("AuxilioDeTransporte", "AuxilioDeTransporte");
        public static readonly Constante Prestamos = new Constante("Prestamos", "Prestamos");
        public static readonly Constante RetencionArrendamientos = new Constante("RetencionArrendamientos", "RetencionArrendamientos");
        public static readonly Constante RetencionEnLaFuenteSalariosYOtrosLaborales = new Constante("RetencionEnLaFuenteSalariosYOtrosLaborales", "RetencionEnLaFuenteSalariosYOtrosLaborales");
        public static readonly Constante RetencionHonorariosComisionesYServicios = new Constante("RetencionHonorariosComisionesYServicios", "RetencionHonorariosComisionesYServicios");
        public static readonly Constante RetencionInteresesYRendimientosFinancieros = new Constante("RetencionInteresesYRendimientosFinancieros", "RetencionInteresesYRendimientosFinancieros");
        public static readonly Constante RetencionLoteriasRifasApuestasSimilares = new Constante("RetencionLoteriasRifasApuestasSimilares", "RetencionLoteriasRifasApuestasSimilares");
        public static readonly Constante RetencionOtrosNOOriginadosRelacionLaboral = new Constante("RetencionOtrosNOOriginadosRelacionLaboral", "RetencionOtrosNOOriginadosRelacionLaboral");
        public static readonly Constante VacacionesLiquidadasFactorPrestacional = new Constante("VacacionesLiquidadasFactorPrestacional", "VacacionesLiquidadasFactorPrestacional");
        public static readonly Constante VacacionesLiquidadasPagadasEnDinero = new Constante("VacacionesLiquidadasPagadasEnDinero", "VacacionesLiquidadasPagadasEnDinero");
        public static readonly Constante VariacionPermanenteDeSalario = new Constante("VariacionPermanenteDeSalario", "VariacionPermanenteDeSalario");
        public static readonly Constante VariacionTransitoriaDeSalario = new Constante("VariacionTransitoriaDeSalario", "VariacionTransitoriaDeSalario");
        public static readonly Constante VariacionCentroDeTrabajo = new Constante("VariacionCentroDeTrabajo", "VariacionCentroDeTrabajo");
        public static readonly Constante TrasladoDesdeOtraEPS = new Constante("TrasladoDesdeOtraEPS", "TrasladoDesdeOtraEPS");
        public static readonly Constante TrasladoAOtraEPS = new Constante("TrasladoAOtraEPS", "TrasladoAOtraEPS");
        public static readonly Constante TrasladoDesdeOtraAFP = new Constante("TrasladoDesdeOtraAFP", "TrasladoDesdeOtraAFP");
        public static readonly Constante TrasladoAOtraAFP = new Constante("TrasladoAOtraAFP", "TrasladoAOtraAFP");
        public static readonly Constante SuspensionTemporalContratoTrabajo = new Constante("SuspensionTemporalContratoTrabajo", "SuspensionTemporalContratoTrabajo");
        public static readonly Constante IncapacidadNoRemunerada = new Constante("IncapacidadNoRemunerada", "IncapacidadNoRemunerada");
        public static readonly Constante ComisionDeServicios = new Constante("ComisionDeServicios", "ComisionDeServicios");
        public static readonly Constante InicioResidenciaEnElExterior = new Constante("InicioResidenciaEnElExterior", "InicioResidenciaEnElExterior");
        public static readonly Constante TiempoParcial = new Constante("TiempoParcial", "TiempoParcial");
        public static readonly Constante VariacionIBCParafiscales = new Constante("VariacionIBCParafiscales", "VariacionIBCParafiscales");
        public static readonly Constante VariacionHorasLaboradas = new Constante("VariacionHorasLaboradas", "VariacionHorasLaboradas");
        public static readonly Constante IncapacidadLaboral = new Constante("IncapacidadLaboral", "IncapacidadLaboral");
        public static readonly Constante AportesVoluntariosAFondosDePensiones = new Constante("AportesVoluntariosAFondosDePensiones", "AportesVoluntariosAFondosDePensiones");
        public static readonly Constante AporteVoluntario = new Constante("AporteVoluntario", "AporteVoluntario");
        public static readonly Constante SaludEmpleador = new Constante("SaludEmpleador", "SaludEmpleador");
        public static readonly Constante SaludTrabajador = new Constante("SaludTrabajador", "SaludTrabajador");
        public static readonly Constante PensionEmpleador = new Constante("PensionEmpleador", "PensionEmpleador");
        public static readonly Constante PensionTrabajador = new Constante("PensionTrabajador", "PensionTrabajador");
        public static readonly Constante CajaCompensacion = new Constante("CajaCompensacion", "CajaCompensacion");
        /// <summary>
        /// SENA and ESAP are uppercase in both code and name, so an ordinal comparison with "Sena"
        /// does not match.
        /// </summary>
        public static readonly Constante SENA = new Constante("SENA", "SENA");
        public static readonly Constante ESAP = new Constante("ESAP", "ESAP");
        public static readonly Constante MinEducacion = new Constante("MinEducacion", "MinEducacion");
        public static readonly Constante BienestarFamiliar = new Constante("BienestarFamiliar", "BienestarFamiliar");
        public static readonly Constante RiesgosProfesionales = new Constante("RiesgosProfesionales", "RiesgosProfesionales");
        public static readonly Constante Salario = new Constante("Salario", "Salario");
        public static readonly Constante Ingreso = new Constante("Ingreso", "Ingreso");
        public static readonly Constante Retiro = new Constante("Retiro", "Retiro");
        public static readonly Constante Correcciones = new Constante("Correcciones", "Correcciones");
        public static readonly Constante Nota = new Constante("Nota", "Nota");
        public static readonly Constante PrimaLiquidada = new Constante("PrimaLiquidada", "PrimaLiquidada");
        public static readonly Constante PensionJubilacionVejezInvalidez = new Constante("PensionJubilacionVejezInvalidez", "PensionJubilacionVejezInvalidez");
        public static readonly Constante PrestamosPorCuotas = new Constante("PrestamosPorCuotas", "PrestamosPorCuotas");
        public static readonly Constante BeneficioIncapacidadTransitoriaNOSalarial = new Constante("BeneficioIncapacidadTransitoriaNOSalarial", "BeneficioIncapacidadTransitoriaNOSalarial");
        public static readonly Constante DevengoBaseCalculoAusenciasNoRemuneradas = new Constante("DevengoBaseCalculoAusenciasNoRemuneradas", "DevengoBaseCalculoAusenciasNoRemuneradas");
        public static readonly Constante CesantiasConsolidadasAnosAnteriores = new Constante("CesantiasConsolidadasAnosAnteriores", "CesantiasConsolidadasAnosAnteriores");
        public static readonly Constante InteresesCesantiasConsolidadosAnosAnteriores = new Constante("InteresesCesantiasConsolidadosAnosAnteriores", "InteresesCesantiasConsolidadosAnosAnteriores");
    }

    /// <summary>
    /// Implicit numbering gives Retefuente 0, ReteIVA 1 and Ambas 2.
    /// </summary>
    public enum ClaseImpuestoEnum
    {
        Retefuente,
        ReteIVA,
        Ambas,
    }

    public static partial class ClaseNomiAplicaConcepto
    {
        /// <summary>
        /// The code "Nomina" also appears in TiposClaseComprobante and TipoPeriodonomina as
        /// separate objects, so a Codigo of "Nomina" alone does not show which list the value came
        /// from.
        /// </summary>
        public static readonly Constante Contrato = new Constante("Contrato", "Contrato");
        public static readonly Constante Nomina = new Constante("Nomina", "Nomina");
        public static readonly Constante General = new Constante("General", "General");
    }

    /// <summary>
    /// Values are explicit from 1 to 4, so 0, the default of the type, has no name; Enum.IsDefined
    /// returns false for it and ToString gives "0".
    /// </summary>
    public enum ClaseRetecodigo
    {
        PagosBrutos = 1,
        IngresosNoGravables = 2,
        DeduccionesMensuales = 3,
        RentasExentas = 4,
    }

    public static partial class CostErrorEnum
    {
        /// <summary>
        /// Because the value is const, the string is copied into each caller at compile time, so a
        /// new value needs those callers rebuilt.
        /// </summary>
        public const string PendientePorCosteo = "PendientePorCosteo";
    }

    public static partial class DocSalesOrderValidationState
    {
        /// <summary>
        /// GetPedidosDeVentasAprobacionAsync compares docValidacionStateID with these ints and also
        /// filters on their ToString forms, the texts "1" and "2".
        /// </summary>
        public const int Aprobado = 1;
        public const int NoAprobado = 2;
    }

    public static partial class EmpleadoPeriocidad
    {
        /// <summary>
        /// Mensual has the same code as FrecuenciaVisita.Mensual but is a different instance, so
        /// only a Codigo comparison treats the two as equal.
        /// </summary>
        public static readonly Constante Quincenal = new Constante("Quincenal", "Quincenal");
        public static readonly Constante Mensual = new Constante("Mensual", "Mensual");
    }

    /// <summary>
    /// Implicit numbering gives Cuenta 0, CentroCosto 1 and AreaDatos 2.
    /// </summary>
    public enum EntidadReclasificarPropiedadMovimientosEnum
    {
        Cuenta,
        CentroCosto,
        AreaDatos,
    }

    public static partial class EstadoContrato
    {
        /// <summary>
        /// Unlike most constants here, the code "R" differs from the name "Retirado", and ToString
        /// returns "R".
        /// </summary>
        public static readonly Constante Retirado = new Constante("R", "Retirado"); // el código que lee HorasLabRepositoryEF
    }

    /// <summary>
    /// NoProcesado is the only member and equals 0, so a new or unset value of this type already
    /// reads as NoProcesado.
    /// </summary>
    public enum EstadoDocumentoFE
    {
        NoProcesado,
    }

    public static partial class EstadoEnvio
    {
        /// <summary>
        /// These are typed short, so they widen to int implicitly, but an int needs a cast to be
        /// stored in a short; the states run from 1 to 5 and none is 0.
        /// </summary>
        public const short SinEnviar = 1;
        public const short Aceptado = 2;
        public const short EnCamino = 3;
        public const short Firmado = 4;
        public const short XmlSinValidar = 5;
    }

    public static partial class EstadoJobChildJob
    {
        /// <summary>
        /// SinIniciar is 1, Procesando 2 and Reintentando 3, so an unset int field of 0 matches
        /// none of them.
        /// </summary>
        public const int SinIniciar = 1;
        public const int Procesando = 2;
        public const int Reintentando = 3;
    }

    public static partial class EstadosCheque
    {
        public static readonly Constante Reemplazado = new Constante("Reemplazado", "Reemplazado");
        public static readonly Constante Devuelto = new Constante("Devuelto", "Devuelto");
    }

    public static partial class EstadosFludoc
    {
        /// <summary>
        /// Each state's code equals its name, and Grupo is not set on any of them, so nothing here
        /// defines an order between the states.
        /// </summary>
        public static readonly Constante AprobadoCompleto = new Constante("AprobadoCompleto", "AprobadoCompleto");
        public static readonly Constante SegmentacionCompleta = new Constante("SegmentacionCompleta", "SegmentacionCompleta");
        public static readonly Constante PedidoAFactura = new Constante("PedidoAFactura", "PedidoAFactura");
        public static readonly Constante RecibidoEnServidor = new Constante("RecibidoEnServidor", "RecibidoEnServidor");
        public static readonly Constante SinEstado = new Constante("SinEstado", "SinEstado");
    }

    public static partial class FormaArchivo
    {
        /// <summary>
        /// No kind uses 0, so a zero-initialized int field matches none of these three values.
        /// </summary>
        public const int PDFTemporal = 1;
        public const int UBL21_2 = 2;
        public const int Zip = 3;
    }

    public static partial class FormulasRedondeo
    {
        public static readonly Constante Redondmult_mas = new Constante("Redondmult_mas", "Redondmult_mas");
    }

    public static partial class FrecuenciaVisita
    {
        public static readonly Constante Diario = new Constante("Diario", "Diario");
        public static readonly Constante Semanal = new Constante("Semanal", "Semanal");
        public static readonly Constante Mensual = new Constante("Mensual", "Mensual");
    }

    /// <summary>
    /// The enum has no members, so in practice its only value is an unnamed 0;
    /// ConstantsHelper.GetDiccionario returns an empty dictionary for it, and ToString of its
    /// default gives "0".
    /// </summary>
    public enum NivelDetalleFacturaVentaRecaudoComisiones
    {
    }

    public static partial class ProcesoIntegracionSiigoContabilidadIniciencm
    {
        /// <summary>
        /// These are two integer constants, 1 and 2, and neither is 0.
        /// </summary>
        public const int TipoIntegracionIDxCreditoST = 1;
        public const int TipoIntegracionIDxDebitoST = 2;
    }

    /// <summary>
    /// Implicit numbering gives five values, from Primera 0 through Ultima 4.
    /// </summary>
    public enum SemanaDelMes
    {
        Primera,
        Segunda,
        Tercera,
        Cuarta,
        Ultima,
    }

    /// <summary>
    /// All is 0, OnlyRejected 1, OnlyApproved 2, New 3, Pending 4 and Approve 5. Only the first
    /// three have cases in GetPedidosDeVentasAprobacionAsync; the other three fall through its
    /// switch and return the same rows as All.
    /// </summary>
    public enum StateOrderApprovalView
    {
        All,
        OnlyRejected,
        OnlyApproved,
        New,
        Pending,
        Approve,
    }

    public static partial class SubTiposNomina
    {
        public static readonly Constante ConsolidarPrestaciones = new Constante("ConsolidarPrestaciones", "ConsolidarPrestaciones");
    }

    /// <summary>
    /// The enum has no members, so only an unnamed 0 exists, and GetDiccionario yields an empty
    /// dictionary.
    /// </summary>
    public enum SubclaseRetecodigo
    {
    }

    public static partial class TablasERP
    {
    }

    public static partial class TipoComision
    {
        /// <summary>
        /// Venta shares its code with TiposClaseComprobante.Venta but is a separate object, so
        /// reference comparison between the two fails.
        /// </summary>
        public static readonly Constante Venta = new Constante("Venta", "Venta");
    }

    public static partial class TipoCostBaseCalcPrecio
    {
        /// <summary>
        /// Static field initializers run in textual order, so this field and UltimoCosto are
        /// already built when Coleccion below is initialized.
        /// </summary>
        public static readonly Constante CostoPromedio = new Constante("CostoPromedio", "CostoPromedio");
        public static readonly Constante UltimoCosto = new Constante("UltimoCosto", "UltimoCosto");
        /// <summary>
        /// Coleccion holds the two fields in order. Coleccion[0] is CostoPromedio through the int
        /// indexer of List, and Coleccion["UltimoCosto"] is UltimoCosto through the code indexer.
        /// An unknown code returns null, because List.Find returns the default value when nothing
        /// matches. Moving this line above the fields it lists would fill the collection with
        /// nulls.
        /// </summary>
        public static readonly ConstantesColeccion<Constante> Coleccion = new() { CostoPromedio, UltimoCosto };
    }

    /// <summary>
    /// Thirteen members are numbered from 0 to 12 in declaration order, from Banco 0 through
    /// CuentaXPagarRealProveedor 12.
    /// </summary>
    public enum TipoCuentaEnum
    {
        Banco,
        Efectivo,
        Anticipo,
        Caja,
        FinancieraConvDif,
        ImportacionEnCaminoDiferidaConvDif,
        CEnBienesConvertibleDif,
        CEnInventarioConvertible,
        CPorCobrarConvertibleDif,
        CPagarConvertibleDif,
        ImportacionEnCaminoDiferidaNoNco,
        CuentaPagarReal,
        CuentaXPagarRealProveedor,
    }

    public static partial class TipoEstado
    {
        /// <summary>
        /// As a const string, the text is embedded in callers at compile time.
        /// </summary>
        public const string DespachoEnProcesoTransporte = "DespachoEnProcesoTransporte";
    }

    public static partial class TipoEstadoFE
    {
        /// <summary>
        /// PendienteEnviar is the int 1, unlike the short states in EstadoEnvio.
        /// </summary>
        public const int PendienteEnviar = 1;
    }

    /// <summary>
    /// Ten members are numbered from 0 to 9, from Recent 0 through DocumentInvAccDifList 9, so
    /// Recent is the default value.
    /// </summary>
    public enum TipoFiltroAuditoriaDocumento
    {
        Recent,
        History,
        SincronizacionCompletada,
        Desimputados,
        SinInventario,
        Descuadrados,
        Descosteados,
        YearMonthGroups,
        DocumentIds,
        DocumentInvAccDifList,
    }

    /// <summary>
    /// Member names are lowercase, so ToString and GetDiccionario give "iva" and "retefuente", and
    /// a case-sensitive Enum.Parse of "IVA" fails.
    /// </summary>
    public enum TipoImpuesto
    {
        iva,
        retefuente,
    }

    public static partial class TipoOperacionLog
    {
        public static readonly Constante Creacion = new Constante("Creacion", "Creacion");
        public static readonly Constante Modificacion = new Constante("Modificacion", "Modificacion");
        public static readonly Constante Eliminacion = new Constante("Eliminacion", "Eliminacion");
        /// <summary>
        /// The collection lists all three operations in declaration order:
        /// Coleccion["Modificacion"] returns Modificacion, and any other code returns null.
        /// </summary>
        public static readonly ConstantesColeccion<Constante> Coleccion = new() { Creacion, Modificacion, Eliminacion };
    }

    /// <summary>
    /// Implicit numbering gives Cheque 0, TarjetaCredito 1, TarjetaDebito 2, ConsignacionBancaria 3
    /// and NotaCreditoCxP 4.
    /// </summary>
    public enum TipoPago
    {
        Cheque,
        TarjetaCredito,
        TarjetaDebito,
        ConsignacionBancaria,
        NotaCreditoCxP,
    }

    public static partial class TipoPeriodonomina
    {
        public static readonly Constante Nomina = new Constante("Nomina", "Nomina");
    }

    public static partial class TipoProgramacionVisita
    {
        public static readonly Constante Periodica = new Constante("Periodica", "Periodica");
        public static readonly Constante Especifica = new Constante("Especifica", "Especifica");
        /// <summary>
        /// Coleccion follows Periodica and Especifica, so both exist when it is built, and indexing
        /// by "Especifica" returns that same instance.
        /// </summary>
        public static readonly ConstantesColeccion<Constante> Coleccion = new() { Periodica, Especifica };
    }

    public static partial class TiposArticulo
    {
        /// <summary>
        /// Kit and KitProduccion are distinct codes, so an exact comparison with "Kit" does not
        /// match "KitProduccion".
        /// </summary>
        public static readonly Constante Articulo = new Constante("Articulo", "Articulo");
        public static readonly Constante Kit = new Constante("Kit", "Kit");
        public static readonly Constante KitProduccion = new Constante("KitProduccion", "KitProduccion");
        public static readonly Constante Servicio = new Constante("Servicio", "Servicio");
    }

    public static partial class TiposArticuloArticuloBase
    {
    }

    public static partial class TiposClaseComprobante
    {
        /// <summary>
        /// Codes here are mixed: some equal the name and others are short codes. Lookups by Nombre
        /// and by Codigo therefore give different results for Pedido, FacturaDeVenta and
        /// ReciboDeCaja.
        /// </summary>
        public static readonly Constante Venta = new Constante("Venta", "Venta");
        public static readonly Constante Nomina = new Constante("Nomina", "Nomina");
        public static readonly Constante Pos = new Constante("Pos", "Pos");
        public static readonly Constante Pedido = new Constante("PV", "Pedido"); // clase "PV" como en GetDocumentsWithReservedInventoryResults
        public static readonly Constante FacturaDeVenta = new Constante("FV", "FacturaDeVenta"); // clase "FV" como en el SQL de GetFacturasSinItems
        public static readonly Constante NotaDebitoVenta = new Constante("NotaDebitoVenta", "NotaDebitoVenta");
        public static readonly Constante ReciboDeCaja = new Constante("RC", "ReciboDeCaja"); // clase "RC" como en el SQL de auditoría
        public static readonly Constante TrasladoEntreBodegas = new Constante("TrasladoEntreBodegas", "TrasladoEntreBodegas");
    }

    public static partial class TiposConceptoNomina
    {
        public static readonly Constante Devengado = new Constante("Devengado", "Devengado");
    }

    public static partial class TiposDato
    {
        public static readonly Constante ValorServicio = new Constante("ValorServicio", "ValorServicio");
        public static readonly Constante ValorTransporte = new Constante("ValorTransporte", "ValorTransporte");
        public static readonly Constante ValorSeguro = new Constante("ValorSeguro", "ValorSeguro");
    }

    public static partial class TiposItTra
    {
        /// <summary>
        /// These are plain const strings rather than Constante objects, so they are compared
        /// directly as text.
        /// </summary>
        public const string Cliente = "Cliente";
        public const string Inventario = "Inventario";
    }

    public static partial class Transaccion
    {
        /// <summary>
        /// GetVerificadorDocumentoAsync drops itcomprobante lines whose formapago starts with
        /// either value. The second value begins with the whole first value, so any formapago that
        /// starts with the second also starts with the first.
        /// </summary>
        public const string FORMAPAGO_REC_ANTICIPADOS_RECIBIDOS = "FORMAPAGO_REC_ANTICIPADOS_RECIBIDOS";
        public const string FORMAPAGO_REC_ANTICIPADOS_RECIBIDOS_DEVOLVER = "FORMAPAGO_REC_ANTICIPADOS_RECIBIDOS_DEVOLVER";
    }

    public static partial class ValoresNumero1
    {
        /// <summary>
        /// EntradaCompra, EntradaCambioCosto, EntradaDevolucionCompra and EntradaProduccion share
        /// the prefix "Entrada", so a prefix test on it matches all four but not
        /// SalidaTransferenciaCosto.
        /// </summary>
        public const string EntradaCompra = "EntradaCompra";
        public const string EntradaCambioCosto = "EntradaCambioCosto";
        public const string EntradaDevolucionCompra = "EntradaDevolucionCompra";
        public const string EntradaProduccion = "EntradaProduccion";
        public const string SalidaTransferenciaCosto = "SalidaTransferenciaCosto";
    }

    /// <summary>
    /// PruebaIntegridadDocumentos is 0, CostoFletes 1, CostoReal 2 and SinAnularYSinVerificar 3.
    /// GetVerificadorDocumentoAsync has cases only for the first three, so SinAnularYSinVerificar
    /// returns the base query with no extra filter or ordering.
    /// </summary>
    public enum VistaVerificacionDocumento
    {
        PruebaIntegridadDocumentos,
        CostoFletes,
        CostoReal,
        SinAnularYSinVerificar,
    }

    public static partial class metodocalcPrecio
    {
        public static readonly Constante PorcentajeSobreCosto = new Constante("PorcentajeSobreCosto", "PorcentajeSobreCosto");
        public static readonly Constante MargenSobreVenta = new Constante("MargenSobreVenta", "MargenSobreVenta");
        /// <summary>
        /// Both methods are built before Coleccion, so Coleccion["MargenSobreVenta"] and
        /// Coleccion[1] return the same instance, MargenSobreVenta.
        /// </summary>
        public static readonly ConstantesColeccion<Constante> Coleccion = new() { PorcentajeSobreCosto, MargenSobreVenta };
    }
}
