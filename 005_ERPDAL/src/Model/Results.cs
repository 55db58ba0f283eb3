// Resultados de consultas: proyecciones de los repositorios, de las funciones y del SQL de la base de datos.
using System;
using System.Collections.Generic;

namespace ERP.Entities.Api.Results
{
    public partial class ItPedidoVentaAprobaResult
    {
        /// <summary>
        /// One item row; it is the element type of PedidoVentaAprobaResult.Itarts, which reaches it
        /// through the using of ERP.Entities.Api.Results in the next namespace block.
        /// </summary>
        public int id { get; set; }
        public short tipoit { get; set; }
        public string articuloID { get; set; }
        /// <summary>
        /// articulobasevarianteID is a long while id is an int, so the two cannot be swapped
        /// without a cast.
        /// </summary>
        public long articulobasevarianteID { get; set; }
        public string nomarticulobasevariante { get; set; }
        /// <summary>
        /// documentID is nullable, so an item with no parent value reads as null rather than 0.
        /// </summary>
        public int? documentID { get; set; }
        public decimal cantidadpres { get; set; }
        /// <summary>
        /// Holds a presentacion object, not a key, so it stays null unless the producing query
        /// fills the whole object.
        /// </summary>
        public presentacion presentacion { get; set; }
        public string articulo { get; set; }
        public string ubicacion { get; set; }
        public decimal? peso { get; set; }
        /// <summary>
        /// vrunit, vrprecio and the pdto fields below are strings while vrtotal is a decimal;
        /// arithmetic across them needs parsing first, and a string that fails to parse cannot be
        /// summed.
        /// </summary>
        public string vrunit { get; set; }
        public string vrprecio { get; set; }
        public decimal vrtotal { get; set; }
        public string pdto { get; set; }
        public string pdto1 { get; set; }
        public string pdto2 { get; set; }
        public string pdto3 { get; set; }
        public string Nomlistaprecio { get; set; }
        public string pdtoe { get; set; }
        public bool especial { get; set; }
        public string orden { get; set; }
        /// <summary>
        /// cantidadsugerida is a non-nullable decimal and reads 0 when not set, which cannot be
        /// told apart from a real zero.
        /// </summary>
        public decimal cantidadsugerida { get; set; }
        /// <summary>
        /// cajas is a nullable int while undsueltas is a string, so the two counts need different
        /// handling when combined.
        /// </summary>
        public int? cajas { get; set; }
        public string undsueltas { get; set; }
        public string anexo2articulo { get; set; }
    }
}

namespace ERP.Entities.Results
{
    using ERP.Constants;
    using ERP.Entities.Api.Results;
    using ERP.Entities.DTO;

    public partial class AreaDatosResult
    {
        /// <summary>
        /// Flat row of five values with no nested objects.
        /// </summary>
        public int id { get; set; }
        public string nombre { get; set; }
        public bool esnif { get; set; }
        /// <summary>
        /// padreID is nullable, so rows without a parent value read as null rather than 0;
        /// empresaID is not nullable and defaults to 0.
        /// </summary>
        public int? padreID { get; set; }
        public int empresaID { get; set; }
    }

    public partial class CRMIncidencias_Result
    {
        /// <summary>
        /// Carries the same field list as IncidenciaSearchResult in ERP.Entities.Results.CRM,
        /// except that one spells the contact key contactoId and adds ordestado, nomestado and
        /// nomresolucion.
        /// </summary>
        public int id { get; set; }
        public string categoria { get; set; }
        public int clienteID { get; set; }
        public string descripcion { get; set; }
        /// <summary>
        /// dias and horas are strings, as are the log dates below, so sorting them gives text
        /// order, not numeric or date order.
        /// </summary>
        public string dias { get; set; }
        public string estado { get; set; }
        public string resolucion { get; set; }
        public string horas { get; set; }
        public string logfechacreo { get; set; }
        public string logfechamodi { get; set; }
        /// <summary>
        /// The user keys are non-nullable ints and read 0 when a query leaves them unset.
        /// </summary>
        public int logusucreoID { get; set; }
        public int logusumodificoID { get; set; }
        public string nomcliente { get; set; }
        public string emailcliente { get; set; }
        public string nomusucreo { get; set; }
        public string nomusumodi { get; set; }
        public string nomusuresponsa { get; set; }
        public string emailusuresponsable { get; set; }
        public string prioridad { get; set; }
        public int responsableID { get; set; }
        public string solucion { get; set; }
        public string tipocrmentidad { get; set; }
        public string titulo { get; set; }
        public string urgencia { get; set; }
        /// <summary>
        /// cntSegIncidencia is a string, so a count in it must be parsed before any comparison.
        /// </summary>
        public string cntSegIncidencia { get; set; }
        public int contactoID { get; set; }
        public string nomcontacto { get; set; }
        public string emailcontacto { get; set; }
        public string nombre1contacto { get; set; }
        public string apellido1contacto { get; set; }
        public string contactoc { get; set; }
        public string notificado { get; set; }
        public string ultfechanotif { get; set; }
        public string tagdefp { get; set; }
        public string tagdefc { get; set; }
    }

    public partial class Contrato_Result
    {
        /// <summary>
        /// fechafin and fechaini are non-nullable DateTime, so an unset value reads as
        /// DateTime.MinValue rather than null.
        /// </summary>
        public DateTime fechafin { get; set; }
        public DateTime fechaini { get; set; }
        public string nominaID { get; set; }
        public int id { get; set; }
        public int? periocidadnominaID { get; set; }
        public string nomempleado { get; set; }
        /// <summary>
        /// nomcargo holds a cargo object, unlike the other nom fields of this class, which are
        /// strings.
        /// </summary>
        public cargo nomcargo { get; set; }
        public string nomnomina { get; set; }
        public int areacostoID { get; set; }
        public string nomareacosto { get; set; }
        public string tipocotizante { get; set; }
        /// <summary>
        /// porcen_empleador and diasperiocidad are non-nullable decimals, while the hour and day
        /// fields below are nullable and keep a missing value apart from 0.
        /// </summary>
        public decimal porcen_empleador { get; set; }
        public bool estado { get; set; }
        public string terceroID { get; set; }
        public string numcontrato { get; set; }
        public int empresaID { get; set; }
        public int areadatosID { get; set; }
        public decimal? horasmeslaboral { get; set; }
        public decimal? diasmeslaboral { get; set; }
        public decimal? horasturnolaboral { get; set; }
        public decimal? horasturnolaboralapagar { get; set; }
        public decimal diasperiocidad { get; set; }
        public decimal? diasvaca { get; set; }
        public decimal? diasparavaca { get; set; }
        public string tipoliquidacion { get; set; }
        public string tipocontrato { get; set; }
        public string tipovinculacion { get; set; }
        /// <summary>
        /// ffinindemnizacion is a string, unlike fechafin and fechaini above.
        /// </summary>
        public string ffinindemnizacion { get; set; }
        public string motivoretiro { get; set; }
    }

    public partial class CtasTipo_Result
    {
        /// <summary>
        /// nocargarenfiltro is a nullable bool, so a reader has three cases to handle: true, false
        /// and null.
        /// </summary>
        public bool? nocargarenfiltro { get; set; }
        public string cuentaID { get; set; }
    }

    public partial class DocumentoContabInventarioDifResult
    {
        /// <summary>
        /// DocumentoID and documentoID are two separate int properties, because C# names are
        /// case-sensitive; each must be set on its own.
        /// </summary>
        public int DocumentoID { get; set; }
        public int documentoID { get; set; }
        public bool Imputado { get; set; }
        public bool Inventariado { get; set; }
    }

    public partial class DocumentoInfo_Result
    {
        /// <summary>
        /// Same first five keys as DocumentInfoResult in the Document namespace, but this one
        /// carries estadolocal as a short instead of terceroID, anulado and empresaInveperio.
        /// </summary>
        public int id { get; set; }
        public string tipo { get; set; }
        public string numero { get; set; }
        public DateTime fecha { get; set; }
        public short estadolocal { get; set; }
        public decimal vrtotal { get; set; }
    }

    public partial class DocumentoNoInventariadoResult
    {
        /// <summary>
        /// Several values appear twice under names that differ only in case (DocumentoID and
        /// documentoID, Fecha and fecha, Numero and numero, Tipo and tipo); these are distinct
        /// properties and each must be set on its own.
        /// </summary>
        public bool Anulado { get; set; }
        public string Clasedoc { get; set; }
        public int? DocumentoID { get; set; }
        public DateTime? Fecha { get; set; }
        /// <summary>
        /// Logfecreo is nullable while Vrtotal is a non-nullable decimal that reads 0 when unset.
        /// </summary>
        public DateTime? Logfecreo { get; set; }
        public string Numero { get; set; }
        public string Tipo { get; set; }
        public decimal Vrtotal { get; set; }
        public bool Imputado { get; set; }
        public int? documentoID { get; set; }
        public DateTime? fecha { get; set; }
        public string tipo { get; set; }
        public string numero { get; set; }
        /// <summary>
        /// terceroID1 is the only third-party key in this class.
        /// </summary>
        public string terceroID1 { get; set; }
    }

    public partial class DocumentoProcesoResult
    {
        /// <summary>
        /// Mixes lower-case and capitalised copies of the same names (fecha and Fecha, numero and
        /// Numero, tipo and Tipo, vrtotal and Vrtotal, clasedoc and Clasedoc); these are separate
        /// properties and must be set separately.
        /// </summary>
        public int foringresogastopropio { get; set; }
        public int id { get; set; }
        public DateTime fecha { get; set; }
        /// <summary>
        /// fechavcto is a non-nullable DateTime, so a document without a due date reads as
        /// DateTime.MinValue.
        /// </summary>
        public DateTime fechavcto { get; set; }
        public string detalle { get; set; }
        public string numero { get; set; }
        public string codigo { get; set; }
        public decimal vrtotal { get; set; }
        public string clasedoc { get; set; }
        public string generaorigen { get; set; }
        public string idayu { get; set; }
        public string origennro { get; set; }
        public string origentipo { get; set; }
        public string propiedades { get; set; }
        public string foringresogastopropioDescri { get; set; }
        public bool Anulado { get; set; }
        public int DocumentoID { get; set; }
        /// <summary>
        /// versionfila is carried as a string here, as in ProcesoResult and QueueDocument.
        /// </summary>
        public string versionfila { get; set; }
        public DateTime Fecha { get; set; }
        public int PeriodoID { get; set; }
        /// <summary>
        /// Balanceado is an int while Imputado, Costeado and Inventariado are bools.
        /// </summary>
        public int Balanceado { get; set; }
        public DateTime? LogFecreo { get; set; }
        public string Numero { get; set; }
        public string Tipo { get; set; }
        public decimal Vrtotal { get; set; }
        public bool Imputado { get; set; }
        public bool Costeado { get; set; }
        public bool Inventariado { get; set; }
        public string LogPcname { get; set; }
        public string TerceroID { get; set; }
        /// <summary>
        /// VrtotalDebito and VrtotalCredito are strings, whereas Vrtotal is a decimal, so comparing
        /// them needs parsing first.
        /// </summary>
        public string VrtotalDebito { get; set; }
        public string VrtotalCredito { get; set; }
        /// <summary>
        /// EstadoProceso names ERP.Entities.EstadoProcesoSistema in full, while EstadoDoc relies on
        /// the namespace-level usings.
        /// </summary>
        public ERP.Entities.EstadoProcesoSistema EstadoProceso { get; set; }
        public EstadoDocumento EstadoDoc { get; set; }
        public string tipo { get; set; }
        /// <summary>
        /// These five counters are independent ints; nothing in the class derives one from another,
        /// so any total has to be set by the producer.
        /// </summary>
        public int procesadosErrores { get; set; }
        public int procesados { get; set; }
        public int procesando { get; set; }
        public int pendientesProcesar { get; set; }
        public int cantidad { get; set; }
        public string tipodocnombre { get; set; }
        /// <summary>
        /// PeriodoCerrado is a plain bool that defaults to false when not filled.
        /// </summary>
        public bool PeriodoCerrado { get; set; }
        public string Clasedoc { get; set; }
    }

    public partial class FideProgramaSearchResult
    {
        /// <summary>
        /// id, codigo and nombre form the same shape as ImptoimpuestoSearchResult,
        /// AtfFactorConsumoResult and AtfPerfilContabResult.
        /// </summary>
        public int id { get; set; }
        public string codigo { get; set; }
        public string nombre { get; set; }
    }

    public partial class FindArticuloByCodbar_Result
    {
        /// <summary>
        /// Single-column result carrying only articuloID as a string.
        /// </summary>
        public string articuloID { get; set; }
    }

    public partial class FindArticulo_Result
    {
        /// <summary>
        /// precio and precioPOS are separate decimals; both read 0 when unset.
        /// </summary>
        public string codigo { get; set; }
        public string codigo2 { get; set; }
        public string detalle { get; set; }
        public string listprecioID { get; set; }
        public string nomlistprecio { get; set; }
        public decimal precio { get; set; }
        public decimal precioPOS { get; set; }
        public string marcaID { get; set; }
        public string nommarca { get; set; }
        /// <summary>
        /// existencia is a non-nullable decimal, so an article with no stock row reads 0.
        /// </summary>
        public decimal existencia { get; set; }
        public string nomtag { get; set; }
    }

    public partial class ImptoimpuestoSearchResult
    {
        /// <summary>
        /// Same id, codigo and nombre shape as FideProgramaSearchResult.
        /// </summary>
        public int id { get; set; }
        public string codigo { get; set; }
        public string nombre { get; set; }
    }

    public partial class Inventdim_Result
    {
        /// <summary>
        /// id is a long while the dimension keys below are nullable ints, so each dimension may be
        /// absent on its own.
        /// </summary>
        public long id { get; set; }
        public string articuloID { get; set; }
        public int? bodegaID { get; set; }
        public int? colorID { get; set; }
        public int? tamanoID { get; set; }
        public int? estiloID { get; set; }
        public int? configuracionID { get; set; }
        /// <summary>
        /// lote and serie are strings and stay null when the row has none.
        /// </summary>
        public string lote { get; set; }
        public string serie { get; set; }
    }

    public partial class MetaItemResult
    {
        /// <summary>
        /// Element type of MetaResult.MetaitemsResult; each item carries its own MetaID int.
        /// </summary>
        public int Id { get; set; }
        public string VendedorID { get; set; }
        public string ArticuloID { get; set; }
        public string GrupoID { get; set; }
        public string MarcaID { get; set; }
        /// <summary>
        /// Fdesde and Fhasta are non-nullable DateTime and read DateTime.MinValue when unset.
        /// </summary>
        public DateTime Fdesde { get; set; }
        public DateTime Fhasta { get; set; }
        public int MetaID { get; set; }
        public string VendedorNombre { get; set; }
        public string GrupoNombre { get; set; }
        public string MarcaNombre { get; set; }
    }

    public partial class MetaResult
    {
        public int Id { get; set; }
        public string Nombre { get; set; }
        /// <summary>
        /// DimensionMeta and ClaseMeta are named with their full ERP.Entities prefix; their display
        /// names travel separately as strings.
        /// </summary>
        public ERP.Entities.DimensionMeta DimensionMeta { get; set; }
        public ERP.Entities.ClaseMeta ClaseMeta { get; set; }
        /// <summary>
        /// The list is null until assigned, so callers iterating it must check for null first.
        /// </summary>
        public List<MetaItemResult> MetaitemsResult { get; set; }
        public string NombreClaseMeta { get; set; }
        public string NombreDimensionMeta { get; set; }
    }

    public partial class NomiSalarioBase_Result
    {
        /// <summary>
        /// contratoID and periodonomiID are non-nullable ints, while every date and horas is
        /// nullable.
        /// </summary>
        public int contratoID { get; set; }
        public int periodonomiID { get; set; }
        public DateTime? fechainiciopn { get; set; }
        public DateTime? fechafinpn { get; set; }
        public DateTime? fechadesdehs { get; set; }
        public DateTime? fechahastahs { get; set; }
        public decimal? horas { get; set; }
        public int histosalarioID { get; set; }
    }

    public partial class PedidoVentaAprobaResult
    {
        /// <summary>
        /// Id is an int and id further down is a nullable int; they are separate properties, as are
        /// Fecha (DateTime) and fecha (DateTime?).
        /// </summary>
        public int Id { get; set; }
        public DateTime Fecha { get; set; }
        public string Nrointerno { get; set; }
        public string Documento { get; set; }
        public string Nit { get; set; }
        public string Tercero { get; set; }
        public string Concepto { get; set; }
        public string Empleado { get; set; }
        public string NombreEmpleado { get; set; }
        /// <summary>
        /// Base, Iva, Valor and ValorOtr are strings while vriva, vrsubtotal and vrtotal below are
        /// decimals.
        /// </summary>
        public string Base { get; set; }
        public string Iva { get; set; }
        public string Valor { get; set; }
        public string ValorOtr { get; set; }
        public string Monedaorigen { get; set; }
        /// <summary>
        /// Tasa is a non-nullable decimal and reads 0 when no rate is set.
        /// </summary>
        public decimal Tasa { get; set; }
        public string EstadoFludoc { get; set; }
        public string Observacion { get; set; }
        /// <summary>
        /// CodigoJustificacionRechazo is a non-nullable int, so a missing code reads 0.
        /// </summary>
        public int CodigoJustificacionRechazo { get; set; }
        public string NombreJustificacionRechazo { get; set; }
        public string DescripcionJustificacionRechazo { get; set; }
        /// <summary>
        /// sel is a plain bool that defaults to false.
        /// </summary>
        public bool sel { get; set; }
        public string apropedcomer { get; set; }
        /// <summary>
        /// documentID is an int while documentoId further down is a nullable int; both exist
        /// independently.
        /// </summary>
        public int documentID { get; set; }
        public string estado { get; set; }
        public DateTime fechaestado { get; set; }
        /// <summary>
        /// estadofludoc and EstadoFludoc above are two different string properties.
        /// </summary>
        public string estadofludoc { get; set; }
        public string tipo { get; set; }
        public string numero { get; set; }
        public string ClaseDoc { get; set; }
        public string docrela1ID { get; set; }
        public DateTime? fecha { get; set; }
        public DateTime? logfecreo { get; set; }
        /// <summary>
        /// versionfila is a string, as in the other result types that carry it.
        /// </summary>
        public string versionfila { get; set; }
        public string nomvende { get; set; }
        public string nombrecompleto { get; set; }
        public string terceroID { get; set; }
        /// <summary>
        /// terceroinactivo defaults to false when the query does not set it.
        /// </summary>
        public bool terceroinactivo { get; set; }
        public decimal vriva { get; set; }
        public decimal vrsubtotal { get; set; }
        public decimal vrtotal { get; set; }
        public string nomciu { get; set; }
        public string ciudadID { get; set; }
        public string observac { get; set; }
        public string observac2 { get; set; }
        public string msjreqaprobcomer { get; set; }
        /// <summary>
        /// impresiones is a non-nullable int that reads 0 when unset.
        /// </summary>
        public int impresiones { get; set; }
        public string bodegaID { get; set; }
        /// <summary>
        /// estadoproceso is a short, matching the short used by QueueDocument.
        /// </summary>
        public short estadoproceso { get; set; }
        public string nomzona { get; set; }
        /// <summary>
        /// Itarts holds ItPedidoVentaAprobaResult items while itarts further down holds ItartDTO
        /// items; the two lists differ in case and element type and are filled independently.
        /// </summary>
        public List<ItPedidoVentaAprobaResult> Itarts { get; set; }
        public int? id { get; set; }
        public string cliente { get; set; }
        public string vendedorID { get; set; }
        public List<ItartDTO> itarts { get; set; }
        public int? documentoId { get; set; }
        /// <summary>
        /// numeroint and nitarts are plain ints, defaulting to 0.
        /// </summary>
        public int numeroint { get; set; }
        public int nitarts { get; set; }
    }

    public partial class PromedioSalarios_Result
    {
        /// <summary>
        /// Single nullable decimal, so an absent average reads null rather than 0.
        /// </summary>
        public decimal? Promediosalarial { get; set; }
    }

    public partial class Rutaven_result
    {
        /// <summary>
        /// Same keys as RutaVenProgramacionDiaResult plus nomcliente.
        /// </summary>
        public int rutavenID { get; set; }
        public int rutavendetID { get; set; }
        public string clienteID { get; set; }
        public string nomcliente { get; set; }
        public int orden { get; set; }
        /// <summary>
        /// fecha is a non-nullable DateTime.
        /// </summary>
        public DateTime fecha { get; set; }
    }

    public partial class SaldoCuenta_Result
    {
        /// <summary>
        /// Single nullable decimal; null and 0 stay distinct.
        /// </summary>
        public decimal? VrSaldoCuenta { get; set; }
    }

    public partial class SaldosArtKitProd_Result
    {
        /// <summary>
        /// Close to SaldosArtKitProdResult in the Inventory namespace, but that one spells kitID,
        /// holds saldocant as a decimal and adds agregar and cant.
        /// </summary>
        public string articuloID { get; set; }
        public string kitid { get; set; }
        public string nomarticulo { get; set; }
        public string nomkit { get; set; }
        /// <summary>
        /// SaldoCant is a nullable int here, so fractional balances cannot be held.
        /// </summary>
        public int? SaldoCant { get; set; }
    }

    public partial class SaldosArt_Result
    {
    }

    public partial class SaldosParaDepreciar_Result
    {
        /// <summary>
        /// Near copy of SaldosParaDepreciarResult in the FixedAssets namespace, which capitalises
        /// VrSaldo and VrSaldoDep and adds nomareadatos, SaldoRestDepreciar and nommetododeprecia.
        /// </summary>
        public int areadatosID { get; set; }
        public string articuloID { get; set; }
        public string ccostoID { get; set; }
        public string ctadepID { get; set; }
        public string ctagasto2ID { get; set; }
        public string ctagastoID { get; set; }
        public string cuentaID { get; set; }
        public int empresaID { get; set; }
        /// <summary>
        /// meses is a string, as is consumoestimado below.
        /// </summary>
        public string meses { get; set; }
        /// <summary>
        /// vrSaldo, vrSaldoDep, psalva and vrsalva are non-nullable decimals and read 0 when unset.
        /// </summary>
        public decimal vrSaldo { get; set; }
        public decimal vrSaldoDep { get; set; }
        public decimal psalva { get; set; }
        public decimal vrsalva { get; set; }
        /// <summary>
        /// metododeprecia is an int, not a typed value.
        /// </summary>
        public int metododeprecia { get; set; }
        public int librodepreciaID { get; set; }
        public int factorconsumoID { get; set; }
        public string consumoestimado { get; set; }
        public string nomlibrodeprecia { get; set; }
        public string nomcuentaactivofijo { get; set; }
        public int areadatosdepreciaID { get; set; }
    }

    public partial class SearchLicenceResult
    {
        /// <summary>
        /// Single-string result.
        /// </summary>
        public string nomlicenciante { get; set; }
    }

    public partial class SearchScriptCambiosDbResult
    {
        /// <summary>
        /// The three version parts are strings here, while versionapp_Result holds vmayor, vmenor
        /// and vrevision as ints.
        /// </summary>
        public string vmayorversionapp { get; set; }
        public string vmenorversionapp { get; set; }
        public string vrevisionversionapp { get; set; }
    }

    public partial class UserAccountResult
    {
        /// <summary>
        /// Id is an int; the two names and TerceroID are strings.
        /// </summary>
        public int Id { get; set; }
        public string NombreLicenciatario { get; set; }
        public string NombreComercialLicenciatario { get; set; }
        public string TerceroID { get; set; }
    }

    public partial class VariantsArticle_Result
    {
        /// <summary>
        /// articulobaseID is a long, matching the long id of Articulobase_Result.
        /// </summary>
        public string articuloID { get; set; }
        public string nombre { get; set; }
        public long articulobaseID { get; set; }
    }

    public partial class gsItpedidoservicio_Result
    {
        /// <summary>
        /// pedidoservicioID is a long, the same width as gsPedidoservicio_Result.id, while this
        /// class's own id is an int.
        /// </summary>
        public int id { get; set; }
        public long pedidoservicioID { get; set; }
        public string articuloID { get; set; }
        /// <summary>
        /// cantidad is a decimal; tipotransaccion is a plain int.
        /// </summary>
        public decimal cantidad { get; set; }
        public int tipotransaccion { get; set; }
    }

    public partial class gsPedidoservicio_Result
    {
        /// <summary>
        /// id is a long; estadolocal is a string here but a short in DocumentoInfo_Result.
        /// </summary>
        public long id { get; set; }
        public DateTime fecha { get; set; }
        public string clienteID { get; set; }
        public string estadolocal { get; set; }
    }

    public partial class versionapp_Result
    {
        /// <summary>
        /// versioncompleta is a separate settable string; setting vmayor, vmenor or vrevision does
        /// not change it.
        /// </summary>
        public int id { get; set; }
        public string nomaplicacion { get; set; }
        public int aplicacion { get; set; }
        public int vmayor { get; set; }
        public int vmenor { get; set; }
        public int vrevision { get; set; }
        public string versioncompleta { get; set; }
    }
}

namespace ERP.Entities.Results.Accounting
{
    public partial class CuentaResult
    {
        /// <summary>
        /// codigox and codigopadrex are strings; tienemenor is a bool that defaults to false.
        /// </summary>
        public string codigox { get; set; }
        public string codigopadrex { get; set; }
        public int id { get; set; }
        public string nat { get; set; }
        public string nombre { get; set; }
        public string nombrecod { get; set; }
        public bool tienemenor { get; set; }
    }

    public partial class GrupoCtasResult
    {
        /// <summary>
        /// id is a string here, not an int.
        /// </summary>
        public string id { get; set; }
        public string nombre { get; set; }
    }

    public partial class InfoTableRelationsResult
    {
        /// <summary>
        /// Property names keep upper case and underscores, so anything that binds columns by name
        /// must use these exact spellings.
        /// </summary>
        public string FKTABLE_NAME { get; set; }
        public string FKTABLE_OWNER { get; set; }
        public string FKCOLUMN_NAME { get; set; }
    }

    public partial class ParamMediosColResult
    {
        /// <summary>
        /// ParamMediosNatResult below carries only id and valor; this one adds nombreamigable and
        /// formatoID.
        /// </summary>
        public int id { get; set; }
        public decimal valor { get; set; }
        public string nombreamigable { get; set; }
        public int formatoID { get; set; }
    }

    public partial class ParamMediosNatResult
    {
        /// <summary>
        /// Subset of ParamMediosColResult: only id and valor.
        /// </summary>
        public int id { get; set; }
        public decimal valor { get; set; }
    }
}

namespace ERP.Entities.Results.AccountsReceivable
{
    public partial class CarteraInfoResult
    {
    }

    public partial class SaldosCXCPTer_Result
    {
        /// <summary>
        /// Per-document receivable row; debeML and haberML are separate non-nullable decimals.
        /// </summary>
        public string terceroID { get; set; }
        public string vendedorID { get; set; }
        public string terceroNombre { get; set; }
        /// <summary>
        /// cuentaID holds a cuenta object, not a string key, so it is null unless the producer
        /// fills the whole object.
        /// </summary>
        public cuenta cuentaID { get; set; }
        public int documentoID { get; set; }
        public DateTime fecha { get; set; }
        public string prefijo { get; set; }
        public string numeroDoc { get; set; }
        public decimal debeML { get; set; }
        public decimal haberML { get; set; }
        public string etiqueta { get; set; }
        public string vendedorNombre { get; set; }
        /// <summary>
        /// fecha and fechaven are non-nullable DateTime and read DateTime.MinValue when unset.
        /// </summary>
        public DateTime fechaven { get; set; }
    }
}

namespace ERP.Entities.Results.Article
{
    public partial class ArtAtributoBusquedaResult
    {
        /// <summary>
        /// id is nullable, so a row with no id reads null rather than 0.
        /// </summary>
        public int? id { get; set; }
        public string nombre { get; set; }
        public int tipoatributoID { get; set; }
        public bool eslistafija { get; set; }
        public string tipodato { get; set; }
        /// <summary>
        /// valortextopredet is a decimal.
        /// </summary>
        public decimal valortextopredet { get; set; }
    }

    public partial class ArtOpcionesValorTipoAtributoResult
    {
        /// <summary>
        /// Filled by the copying constructor in ResultConstructors.cs from an
        /// artopcionesvalortipoatributo; atributoID here is a string, while in
        /// ArtValorAtributoArticuloMaestroResult it is an int.
        /// </summary>
        public int valorID { get; set; }
        public int tipoatributoID { get; set; }
        public int id { get; set; }
        public string atributoID { get; set; }
    }

    public partial class ArtTagResult
    {
        /// <summary>
        /// Three plain fields; empresaID defaults to 0.
        /// </summary>
        public int id { get; set; }
        public string nombre { get; set; }
        public int empresaID { get; set; }
    }

    public partial class ArtTipoAtributoBusquedaResult
    {
        /// <summary>
        /// Nullable id with a name, the same shape as AtfUbicacionActivoResult without codigo.
        /// </summary>
        public int? id { get; set; }
        public string nombre { get; set; }
    }

    public partial class ArtTipoCaducidadResult
    {
        /// <summary>
        /// vidautil is a string, not a number.
        /// </summary>
        public int id { get; set; }
        public string codigo { get; set; }
        public string nombre { get; set; }
        public string vidautil { get; set; }
    }

    public partial class ArtValorAtributoArticuloMaestroResult
    {
        /// <summary>
        /// Filled by the copying constructor in ResultConstructors.cs; valortexto is null whenever
        /// the nested artvalor or artvalortexto was null at copy time.
        /// </summary>
        public int id { get; set; }
        public long articulobasemaestroID { get; set; }
        public int atributoID { get; set; }
        public int valorID { get; set; }
        public string valortexto { get; set; }
    }

    public partial class ArtValorAtributoArticuloMaestro_Result
    {
        /// <summary>
        /// Same keys as ArtValorAtributoArticuloMaestroResult but carries display names instead of
        /// valortexto.
        /// </summary>
        public int atributoID { get; set; }
        public int id { get; set; }
        public int valorID { get; set; }
        public string nomvaloratributo { get; set; }
        public string nomatributo { get; set; }
        public long articulobasemaestroID { get; set; }
        public string nomarticulomaestro { get; set; }
    }

    public partial class ArtVarianteCombinacion_Result
    {
        /// <summary>
        /// articulobasevarianteID is a long while valorID is a decimal here, unlike the int valorID
        /// of the other attribute results.
        /// </summary>
        public long articulobasevarianteID { get; set; }
        public int atributoID { get; set; }
        public decimal valorID { get; set; }
        /// <summary>
        /// Existente and Crear are independent bools; nothing in the class keeps them exclusive.
        /// </summary>
        public bool Existente { get; set; }
        public bool Crear { get; set; }
        public int empresaID { get; set; }
        public string nomarticulobasevariantePadre { get; set; }
        public string nomatributo { get; set; }
        public string valorgenerico { get; set; }
        public string codigo_variante { get; set; }
        public string codigointerno_variante { get; set; }
        public int id { get; set; }
    }

    public partial class ArticuloArtTagResult
    {
        /// <summary>
        /// arttagid matches the int id of ArtTagResult in type.
        /// </summary>
        public int id { get; set; }
        public string nomarttag { get; set; }
        public string nomarticulo { get; set; }
        public int arttagid { get; set; }
        public int empresaID { get; set; }
    }

    public partial class ArticulobaseBusquedaResult
    {
        /// <summary>
        /// Same fields as Articulobase_Result except that one also carries empresaID.
        /// </summary>
        public long id { get; set; }
        public string codigo { get; set; }
        public int relacioninstanciatipo { get; set; }
        public int tipoproducto { get; set; }
        public string nombrebusqueda { get; set; }
        /// <summary>
        /// articulobasepadreID is a nullable long, so a row with no parent reads null.
        /// </summary>
        public long? articulobasepadreID { get; set; }
    }

    public partial class Articulobase_Result
    {
        public long id { get; set; }
        public string codigo { get; set; }
        public int relacioninstanciatipo { get; set; }
        public int tipoproducto { get; set; }
        public string nombrebusqueda { get; set; }
        public long? articulobasepadreID { get; set; }
        public int empresaID { get; set; }
    }

    public partial class CodBarResult
    {
        /// <summary>
        /// presentacionID is nullable while cantidad is a non-nullable decimal that reads 0 when
        /// unset.
        /// </summary>
        public int id { get; set; }
        public int? presentacionID { get; set; }
        public string codbarra { get; set; }
        public string articuloID { get; set; }
        public decimal cantidad { get; set; }
        public string nomarticulo { get; set; }
        public string nombrepres { get; set; }
    }

    public partial class GrupoResult
    {
        /// <summary>
        /// grupopadre is a string, the same type as codigo.
        /// </summary>
        public string codigo { get; set; }
        public string nombre { get; set; }
        public string grupopadre { get; set; }
    }

    public partial class LineaResult
    {
        public string codigo { get; set; }
        public string nombre { get; set; }
    }

    public partial class MarcaResult
    {
        /// <summary>
        /// marcapadreID and nommarcapadre are strings that stay null for a brand with no parent
        /// value.
        /// </summary>
        public string codigo { get; set; }
        public string nombre { get; set; }
        public string marcapadreID { get; set; }
        public string nommarcapadre { get; set; }
    }

    public partial class ProvArtResult
    {
        /// <summary>
        /// fechadesde and fechahasta are non-nullable DateTime, so an open-ended range cannot be
        /// held as null.
        /// </summary>
        public int id { get; set; }
        public bool activo { get; set; }
        public string articuloID { get; set; }
        public string proveedorID { get; set; }
        public DateTime fechadesde { get; set; }
        public DateTime fechahasta { get; set; }
        /// <summary>
        /// vrcosto, vricouni and vrcostoflete are non-nullable decimals; tarivafleteID is a string.
        /// </summary>
        public decimal vrcosto { get; set; }
        public string nomproveedor { get; set; }
        public decimal vricouni { get; set; }
        public string refprovee { get; set; }
        public int empresaID { get; set; }
        /// <summary>
        /// despachodirecto is a plain bool here but a nullable bool in ItartGeneralResult.
        /// </summary>
        public bool despachodirecto { get; set; }
        public decimal vrcostoflete { get; set; }
        public string tarivafleteID { get; set; }
        public string ciudadID { get; set; }
    }

    public partial class SearchGrupoResult
    {
        /// <summary>
        /// Capitalised Codigo and Nombre; SearchMarcaResult has the same shape.
        /// </summary>
        public string Codigo { get; set; }
        public string Nombre { get; set; }
    }

    public partial class SearchMarcaResult
    {
        /// <summary>
        /// Same two-string shape as SearchGrupoResult.
        /// </summary>
        public string Codigo { get; set; }
        public string Nombre { get; set; }
    }
}

namespace ERP.Entities.Results.BillingBatch
{
    public partial class ContratoCopResult
    {
        /// <summary>
        /// coeficiente and areacopropiedad are strings, not numbers.
        /// </summary>
        public int id { get; set; }
        public string nomcopropiedad { get; set; }
        public string nomtercero { get; set; }
        public string telcopropiedad { get; set; }
        public string dircopropiedad { get; set; }
        public string terceroID { get; set; }
        /// <summary>
        /// fechainicial and fechafinal are non-nullable DateTime; diafacturacion is a string.
        /// </summary>
        public DateTime fechainicial { get; set; }
        public DateTime fechafinal { get; set; }
        public string diafacturacion { get; set; }
        public int copropiedadID { get; set; }
        public string coeficiente { get; set; }
        public string areacopropiedad { get; set; }
    }

    public partial class CopropiedadResult
    {
        /// <summary>
        /// id is nullable here, while ContratoCopResult.copropiedadID is a non-nullable int.
        /// </summary>
        public string area { get; set; }
        public string coeficiente { get; set; }
        public string direccion { get; set; }
        public int? id { get; set; }
        public string nombre { get; set; }
        public string nro { get; set; }
        public string observac { get; set; }
        public string telefono { get; set; }
    }
}

namespace ERP.Entities.Results.BillingElectronic
{
    using ERP.Constants;

    public partial class ContratoLaboralResult
    {
        /// <summary>
        /// Element type of DocumentElectronicBillingResult.Contratos in this namespace.
        /// </summary>
        public int Id { get; set; }
        public int docNomiID { get; set; }
        public string Codigo { get; set; }
        /// <summary>
        /// Cargo holds a cargo object, not a code string.
        /// </summary>
        public cargo Cargo { get; set; }
        public string CuNo { get; set; }
        public string CuNoAp { get; set; }
        public string Finalizado { get; set; }
        public string TipoContratoCodigo { get; set; }
        public string TipoZonaCodigo { get; set; }
        public string FormaPago { get; set; }
        public string TipoTerTdEdCodigo { get; set; }
        public string TercEdDocEdNuId { get; set; }
        public string TercEdDocEdTeNb { get; set; }
        public string SubTipoPro { get; set; }
        public string TercEdNb { get; set; }
        public string TercEdCrEd { get; set; }
        public string CostoSn { get; set; }
        public string CostoNb { get; set; }
        /// <summary>
        /// The nivel and orden fields are non-nullable ints that read 0 when unset.
        /// </summary>
        public int CostoNivel { get; set; }
        public int CostoOrden { get; set; }
        public string SubConDetaAyudSN { get; set; }
        public string SubConDetaAyudNB { get; set; }
        public int SubConDetaAyudNivel { get; set; }
        public int SubConDetaAyudOrden { get; set; }
        public string MetdPgCodigo { get; set; }
        public string CtBancoDetaPagoCodigo { get; set; }
        /// <summary>
        /// CtBancoNumero is an int while the other bank fields are strings.
        /// </summary>
        public int CtBancoNumero { get; set; }
        public string TipoCta { get; set; }
        public string CuentaBancHomologacodigo { get; set; }
        public string BanTerCuentaBancEDetaPagoNumId { get; set; }
        public string BanTerCuentaBancEDetaPagoTeNb { get; set; }
        public string BanTerCuentaBancEDetaPagoNombre { get; set; }
        public string BanTerCuentaBancEDetaPagoDig { get; set; }
        /// <summary>
        /// FecRetiro and FecFin are non-nullable DateTime, but FecIn is a string, so the three
        /// dates are read in different ways.
        /// </summary>
        public DateTime FecRetiro { get; set; }
        public string FecIn { get; set; }
        public string SalBase { get; set; }
        public DateTime FecFin { get; set; }
        /// <summary>
        /// TipDura and CantidadTiempo are decimals; the PerPag and PerDias fields below are
        /// strings.
        /// </summary>
        public decimal TipDura { get; set; }
        public decimal CantidadTiempo { get; set; }
        public string PerPagDiasRt { get; set; }
        public string PerPagDiasSeisTrab { get; set; }
        public string PerDiasPago { get; set; }
    }

    public partial class DocSoliciTrasladoInventResult
    {
        /// <summary>
        /// d is typed documento; nomtipodoc travels beside it as a string.
        /// </summary>
        public documento d { get; set; }
        public string nomtipodoc { get; set; }
    }

    public partial class DocTranResult
    {
        /// <summary>
        /// DocumentoId is nullable while TipoDocId is not; this type fills
        /// DocumentElectronicBillingResult.documento.
        /// </summary>
        public int? DocumentoId { get; set; }
        public int TipoDocId { get; set; }
        public string Tipo { get; set; }
    }

    public partial class DocumentContabResult
    {
        /// <summary>
        /// areadatosID is nullable while empresaID is not.
        /// </summary>
        public int id { get; set; }
        public string tipo { get; set; }
        public string numero { get; set; }
        public DateTime fecha { get; set; }
        public int empresaID { get; set; }
        public int? areadatosID { get; set; }
        public string terceroID { get; set; }
        public decimal vrtotal { get; set; }
        public bool anulado { get; set; }
    }

    public partial class DocumentElectronicBillingResult
    {
        /// <summary>
        /// Aggregates document, party, payroll and attachment data; the nested lists are null until
        /// assigned.
        /// </summary>
        public int? Id { get; set; }
        public EstadoDocumentoFE EstadoFE { get; set; }
        public bool ExistMoneyAplEnabled { get; set; }
        public string claseDoc { get; set; }
        public int empresaID { get; set; }
        public int departamentoID { get; set; }
        /// <summary>
        /// documento here is a DocTranResult, not the documento entity type used by other classes
        /// under the same property name.
        /// </summary>
        public DocTranResult documento { get; set; }
        /// <summary>
        /// Fecha is nullable while FechaPago is not, so FechaPago reads DateTime.MinValue when
        /// unset.
        /// </summary>
        public DateTime? Fecha { get; set; }
        public string Prefijo { get; set; }
        public string Numero { get; set; }
        public DateTime FechaPago { get; set; }
        public string AutoxCorreo { get; set; }
        public string EnvioFEmail { get; set; }
        public string TerceroEmail { get; set; }
        public string TerceroCodigo { get; set; }
        public string TerceroNombre { get; set; }
        public string TerceroTelefono1 { get; set; }
        public string TerceroTelefono2 { get; set; }
        public string TerceroCelular { get; set; }
        public string TipoIdNombre { get; set; }
        public string TerceroId { get; set; }
        public string TerceroNumeroId { get; set; }
        public string TiDocTeNb { get; set; }
        public string FelActEconomica { get; set; }
        public string ClienteCliTributos { get; set; }
        public string Nominaelectronica { get; set; }
        /// <summary>
        /// NcUuid is an int despite the name.
        /// </summary>
        public int NcUuid { get; set; }
        public string DocRela1Prefijo { get; set; }
        public string DocRela1Numero { get; set; }
        /// <summary>
        /// DocRela1Fecha is nullable while DocRela1Id is a non-nullable int that reads 0 when no
        /// related document is set.
        /// </summary>
        public DateTime? DocRela1Fecha { get; set; }
        public string DocNoAceptado { get; set; }
        public int DocRela1Id { get; set; }
        public string DocNomiContratoObservac { get; set; }
        public string DocNomiContratoDynamicLinkOptionalValue { get; set; }
        public string Obsfe { get; set; }
        public string Observac { get; set; }
        public string Vence { get; set; }
        /// <summary>
        /// Valortax is nullable, while the four Valor amounts below read 0 when unset.
        /// </summary>
        public decimal? Valortax { get; set; }
        public decimal ValorServicios { get; set; }
        public decimal ValorTransporte { get; set; }
        public decimal ValorSeguros { get; set; }
        public decimal ValorDescuentos { get; set; }
        /// <summary>
        /// Three separate attachment lists share the element type attachareachild.
        /// </summary>
        public List<attachareachild> FilePdf { get; set; }
        public List<attachareachild> FileXmls { get; set; }
        public List<attachareachild> FileZips { get; set; }
        /// <summary>
        /// Elements are typed object, so readers must cast each one to its real type.
        /// </summary>
        public IEnumerable<object> itDependencyFE { get; set; }
        public string Provider { get; set; }
        /// <summary>
        /// isDocumentValid defaults to false until set.
        /// </summary>
        public bool isDocumentValid { get; set; }
        public int? DocNomiContratoId { get; set; }
        public string ComentariosAutomaticos { get; set; }
        /// <summary>
        /// ValoresTax and ImpuestosNomina share the element type ItImpuestoResutl, spelled as it
        /// stands.
        /// </summary>
        public List<ItImpuestoResutl> ValoresTax { get; set; }
        public List<ItImpuestoResutl> ImpuestosNomina { get; set; }
        /// <summary>
        /// Holds ContratoLaboralResult rows declared above in this namespace.
        /// </summary>
        public List<ContratoLaboralResult> Contratos { get; set; }
    }

    public partial class DocumentForElectronicPayRollResult
    {
        /// <summary>
        /// Groups four entity objects; any of them stays null unless the producer fills it.
        /// </summary>
        public documento documento { get; set; }
        public tipodoc tipodoc { get; set; }
        public nomitercofirma nomitercofirma { get; set; }
        public nomicontrato nomicontrato { get; set; }
    }

    public partial class DocumentosIncongruentesNomiResult
    {
        /// <summary>
        /// The periodicity names are strings while the day counts are ints.
        /// </summary>
        public string periocidadContrato { get; set; }
        public string tipoZona { get; set; }
        public string periocidadProgramacionDocumento { get; set; }
        public int diasPeriocidadnomi { get; set; }
        public string contratoPeriocidad { get; set; }
        public int diasPeriocidadContrato { get; set; }
        public int docNomincontratoId { get; set; }
        public string contrato { get; set; }
        /// <summary>
        /// forasalary is a nullable bool with three states.
        /// </summary>
        public bool? forasalary { get; set; }
        public int documentoID { get; set; }
        public string documento { get; set; }
        public DateTime fecha { get; set; }
        public string tercero { get; set; }
        /// <summary>
        /// vrBase, valorEmpresa, SalarioPromedio1 and valorIncongruente are non-nullable decimals.
        /// </summary>
        public decimal vrBase { get; set; }
        public decimal valorEmpresa { get; set; }
        public decimal SalarioPromedio1 { get; set; }
        public string ItemIndex { get; set; }
        public decimal valorIncongruente { get; set; }
        public string LicEmpresaCodigo { get; set; }
        public string tipoContrato { get; set; }
        /// <summary>
        /// dctoReferenciaFE is an int; its prefix, number, date and type are held as separate
        /// fields.
        /// </summary>
        public int dctoReferenciaFE { get; set; }
        public string dctoReferenciaFEPrefijo { get; set; }
        public string dctoReferenciaFENUmero { get; set; }
        public DateTime dctoReferenciaFEFecha { get; set; }
        public string dctoReferenciaFETipo { get; set; }
        /// <summary>
        /// FechaInicial is a string while FechaFinal is a DateTime.
        /// </summary>
        public string FechaInicial { get; set; }
        public DateTime FechaFinal { get; set; }
    }

    public partial class ItEstadoFEResult
    {
        /// <summary>
        /// Holds one EstadoDocumentoFE value with its time and note; DocumentId is an int.
        /// </summary>
        public int Id { get; set; }
        public int DocumentId { get; set; }
        public EstadoDocumentoFE EstadoFE { get; set; }
        public DateTime FechaHora { get; set; }
        public string Observac { get; set; }
    }
}

namespace ERP.Entities.Results.CashFlow
{
    public partial class CondiPagoResult
    {
        /// <summary>
        /// fpagoID is an int, while FPagoResult.codigo is a string, so the two are not directly
        /// comparable.
        /// </summary>
        public string codigo { get; set; }
        public string nombre { get; set; }
        public int fpagoID { get; set; }
    }

    public partial class FPagoResult
    {
        /// <summary>
        /// tipo is a nullable int shown through nomtipo.
        /// </summary>
        public string codigo { get; set; }
        public string detalle { get; set; }
        public string cuentaID { get; set; }
        public int? tipo { get; set; }
        public string nomtipo { get; set; }
    }
}

namespace ERP.Entities.Results.Commission
{
    public partial class GrupoReglaResult
    {
        /// <summary>
        /// Wraps a gruporegla object plus one display name.
        /// </summary>
        public gruporegla gruporegla { get; set; }
        public string nombretipocomision { get; set; }
    }

    public partial class RecaudoComi_Result
    {
        /// <summary>
        /// Three string keys; VentasComi_Result below has the same clienteID and tipo with more
        /// keys.
        /// </summary>
        public string clienteID { get; set; }
        public string tercomiID { get; set; }
        public string tipo { get; set; }
    }

    public partial class ReglaResult
    {
        /// <summary>
        /// Wraps a regla object plus one display name.
        /// </summary>
        public regla regla { get; set; }
        public string nombreniveldetalle { get; set; }
    }

    public partial class VentasComi_Result
    {
        /// <summary>
        /// Every key here is a string.
        /// </summary>
        public string clienteID { get; set; }
        public string vendedorID { get; set; }
        public string grupoID { get; set; }
        public string lineaID { get; set; }
        public string marcaID { get; set; }
        public string articuloID { get; set; }
        public string grupovendID { get; set; }
        public string tipo { get; set; }
    }
}

namespace ERP.Entities.Results.CRM
{
    public partial class IncidenciaSearchResult
    {
        /// <summary>
        /// Shares its field list with CRMIncidencias_Result, differing in contactoId and in the
        /// three fields at the end.
        /// </summary>
        public int id { get; set; }
        public string categoria { get; set; }
        public int clienteID { get; set; }
        public string descripcion { get; set; }
        public string dias { get; set; }
        public string estado { get; set; }
        public string resolucion { get; set; }
        public string horas { get; set; }
        public string logfechacreo { get; set; }
        public string logfechamodi { get; set; }
        public int logusucreoID { get; set; }
        public int logusumodificoID { get; set; }
        public string nomcliente { get; set; }
        public string emailcliente { get; set; }
        public string nomusucreo { get; set; }
        public string nomusumodi { get; set; }
        public string nomusuresponsa { get; set; }
        public string emailusuresponsable { get; set; }
        public string prioridad { get; set; }
        public int responsableID { get; set; }
        public string solucion { get; set; }
        public string tipocrmentidad { get; set; }
        public string titulo { get; set; }
        public string urgencia { get; set; }
        public string cntSegIncidencia { get; set; }
        /// <summary>
        /// contactoId is spelled with a lower-case d, unlike contactoID in CRMIncidencias_Result,
        /// so name-based copying between the two misses it.
        /// </summary>
        public int contactoId { get; set; }
        public string nomcontacto { get; set; }
        public string emailcontacto { get; set; }
        public string nombre1contacto { get; set; }
        public string apellido1contacto { get; set; }
        public string contactoc { get; set; }
        public string notificado { get; set; }
        public string ultfechanotif { get; set; }
        public string tagdefp { get; set; }
        public string tagdefc { get; set; }
        /// <summary>
        /// ordestado is an int, while nomestado and nomresolucion are strings.
        /// </summary>
        public int ordestado { get; set; }
        public string nomestado { get; set; }
        public string nomresolucion { get; set; }
    }

    public partial class SegIncidenciaResult
    {
        /// <summary>
        /// incidenciaID has the same int type as IncidenciaSearchResult.id; fechacreo is a DateTime
        /// here, while the incident classes hold their log dates as strings.
        /// </summary>
        public string comentario { get; set; }
        public DateTime fechacreo { get; set; }
        public int id { get; set; }
        public int incidenciaID { get; set; }
        public string nomusuario { get; set; }
        public int usuarioID { get; set; }
    }

    public partial class TagDefResult
    {
        /// <summary>
        /// principal is a nullable bool; fupdate is a string.
        /// </summary>
        public int id { get; set; }
        public string nombre { get; set; }
        public string fupdate { get; set; }
        public bool? principal { get; set; }
    }
}

namespace ERP.Entities.Results.Document
{
    public partial class ClaseDocResult
    {
        /// <summary>
        /// Three-string shape; TipodocGrupoResult has codigo and nombre only.
        /// </summary>
        public string codigo { get; set; }
        public string nombre { get; set; }
        public string grupo { get; set; }
    }

    public partial class DocumentEntityWithResult
    {
        /// <summary>
        /// Set by the one-argument constructor in ResultConstructors.cs or later through this
        /// setter.
        /// </summary>
        public documento Documento { get; set; }
        /// <summary>
        /// Result returns the same instance, so result.Result.Documento and result.Documento are
        /// one object and a change through either shows in both.
        /// </summary>
        public DocumentEntityWithResult Result => this;
    }

    public partial class DocumentInfoResult
    {
        /// <summary>
        /// anulado is a plain bool; empresaInveperio is a string.
        /// </summary>
        public int id { get; set; }
        public string tipo { get; set; }
        public string numero { get; set; }
        public DateTime fecha { get; set; }
        public string terceroID { get; set; }
        public decimal vrtotal { get; set; }
        public bool anulado { get; set; }
        public string empresaInveperio { get; set; }
    }

    public partial class DocumentVerifierResult
    {
        /// <summary>
        /// Mixes a whole documento object, a ciudad object and many flattened fields; the ids come
        /// in three forms (id and documentoid as int?, numdocumentoID as int).
        /// </summary>
        public int? documentoid { get; set; }
        public DateTime? fecha { get; set; }
        public string cxpventasOri { get; set; }
        public string cxpVentasML { get; set; }
        public string prefijoNumero { get; set; }
        public string nitNombreEmpleado { get; set; }
        public string documentoOriMonedaId { get; set; }
        /// <summary>
        /// documentoOriTrm and documentoOriTotalPagar are ints while tasaCambio is a nullable
        /// decimal, so fractional values in the first two would be lost.
        /// </summary>
        public int documentoOriTrm { get; set; }
        public int documentoOriTotalPagar { get; set; }
        public string documentoML { get; set; }
        public string placa { get; set; }
        public string solicita { get; set; }
        public string aprueba { get; set; }
        public decimal? tasaCambio { get; set; }
        /// <summary>
        /// ciudad holds an object, while ciudadId and ciudadnombre carry the same kind of data
        /// flattened.
        /// </summary>
        public ciudad ciudad { get; set; }
        public string vendedorNombre { get; set; }
        public decimal saldo { get; set; }
        public string estado { get; set; }
        public string observacion1 { get; set; }
        public string claseDocumentoNombre { get; set; }
        public string empleado { get; set; }
        public int documentomlOri { get; set; }
        public string claseDocumentoId { get; set; }
        public string prefijo { get; set; }
        /// <summary>
        /// Several totals are strings (documentoTotalOle, DocumentoTotal, documentoiVA) while
        /// vrtotal, totalIva and CostoTotal are decimals.
        /// </summary>
        public string documentoTotalOle { get; set; }
        public string documentoTotalImpuesto { get; set; }
        public string DocumentoTotal { get; set; }
        public string DocumentoVendedorNit { get; set; }
        public string documentoiVA { get; set; }
        public string documentoBaseOriginal { get; set; }
        public decimal costoOtrDoc { get; set; }
        public string documentonroInterno { get; set; }
        public string documentoTietosterceroid { get; set; }
        public string documentoVendedor { get; set; }
        public decimal? tasaCambioRelativa { get; set; }
        public string documentoBase { get; set; }
        public string documentoIvaml { get; set; }
        public string documentousuarioAprueba { get; set; }
        public int documentolocalizacion { get; set; }
        public string empleadoEmpresaId { get; set; }
        public string empleadoEmpresaNombre { get; set; }
        public bool documentoContabilizado { get; set; }
        public decimal totalIva { get; set; }
        /// <summary>
        /// It_debeml and It_haberml are non-nullable decimals that read 0 when unset.
        /// </summary>
        public decimal It_debeml { get; set; }
        public decimal It_haberml { get; set; }
        public string empleadoNumeroDocumento { get; set; }
        public bool isElectronica { get; set; }
        public bool coEmitido { get; set; }
        public string moneda { get; set; }
        public int ciudadId { get; set; }
        public string ciudadnombre { get; set; }
        public string nitCliente { get; set; }
        public string nombreCliente { get; set; }
        public string puntoVenta { get; set; }
        public decimal CostoTotal { get; set; }
        /// <summary>
        /// agrupador1 to agrupador4 are four independent strings.
        /// </summary>
        public string agrupador1 { get; set; }
        public string agrupador2 { get; set; }
        public string agrupador3 { get; set; }
        public string agrupador4 { get; set; }
        /// <summary>
        /// sel defaults to false.
        /// </summary>
        public bool sel { get; set; }
        public string tipo { get; set; }
        public int numdocumentoID { get; set; }
        public string numero { get; set; }
        public string nomccosto { get; set; }
        public string nomvendedor { get; set; }
        public string nomsucursal { get; set; }
        /// <summary>
        /// The rte fields and several vr fields are strings, while the vrgen and vrbase mer fields
        /// are decimals.
        /// </summary>
        public string rtefte { get; set; }
        public string rteiva { get; set; }
        public string rteica { get; set; }
        /// <summary>
        /// vralivcosto and vrprovechamiento are ints.
        /// </summary>
        public int vralivcosto { get; set; }
        public string vrcree { get; set; }
        public string vrxivamottransp { get; set; }
        public string vrbasemotdescto { get; set; }
        public decimal vrbasemerdescto { get; set; }
        public string vrgenmotdescto { get; set; }
        public decimal vrgenmerdescto { get; set; }
        /// <summary>
        /// vrreteiva is the only nullable retention amount here.
        /// </summary>
        public decimal? vrreteiva { get; set; }
        public decimal vrellaboracion { get; set; }
        public int vrprovechamiento { get; set; }
        public string vrtransporte { get; set; }
        public decimal valorservicios { get; set; }
        public decimal valorst { get; set; }
        public decimal iva { get; set; }
        public decimal vraiu { get; set; }
        public decimal vrivaexcluido { get; set; }
        public decimal vrimpoconsumo { get; set; }
        public string numexterno { get; set; }
        public string detalle { get; set; }
        public string cliente { get; set; }
        public decimal docpago { get; set; }
        public decimal docSaldo { get; set; }
        public decimal vrtotal { get; set; }
        public string usuarioID { get; set; }
        public int madreID { get; set; }
        /// <summary>
        /// documento carries the full entity beside the flattened fields; the two are set
        /// independently.
        /// </summary>
        public documento documento { get; set; }
        public string clasedoc { get; set; }
        public int? id { get; set; }
        public bool anulado { get; set; }
        public int periodonomiID { get; set; }
        public string terceroID { get; set; }
        public string observac { get; set; }
        public string nombrecompleto { get; set; }
        /// <summary>
        /// fechapago is nullable.
        /// </summary>
        public DateTime? fechapago { get; set; }
    }

    public partial class DocumentoCircularizacionClienteResult
    {
        /// <summary>
        /// Cuenta holds a cuenta object; Saldo is a single decimal.
        /// </summary>
        public string terceroId { get; set; }
        public string terceroNombre { get; set; }
        public string correoTercero { get; set; }
        public cuenta Cuenta { get; set; }
        public int Id { get; set; }
        public DateTime Fecha { get; set; }
        public string Prefijo { get; set; }
        public string Numero { get; set; }
        public decimal Saldo { get; set; }
        public string Etiqueta { get; set; }
        public string vendedorId { get; set; }
        public string VendedorNombre { get; set; }
        public string correoVendedor { get; set; }
        /// <summary>
        /// fechaVencimiento is a non-nullable DateTime.
        /// </summary>
        public DateTime fechaVencimiento { get; set; }
        /// <summary>
        /// Asunto and Mensaje are strings, like asunto and mensaje in DocumentoComprobanteResult.
        /// </summary>
        public string Asunto { get; set; }
        public string Mensaje { get; set; }
    }

    public partial class DocumentoClientesResult
    {
        /// <summary>
        /// penefilegalID is an int, the same type as in DocumentoNominaResult.
        /// </summary>
        public int documentoID { get; set; }
        public string estado { get; set; }
        public int penefilegalID { get; set; }
        public string razonsocial { get; set; }
    }

    public partial class DocumentoComprobanteResult
    {
        /// <summary>
        /// documentID and fecha are nullable.
        /// </summary>
        public string tipo { get; set; }
        public string numero { get; set; }
        public DateTime? fecha { get; set; }
        public string nomcliente { get; set; }
        public string terceroID { get; set; }
        public int? documentID { get; set; }
        public string correodestinatario { get; set; }
        public string asunto { get; set; }
        public string mensaje { get; set; }
    }

    public partial class FlujoDocResult
    {
        /// <summary>
        /// estado is a bool here, and usuario holds an object rather than a key.
        /// </summary>
        public int documentID { get; set; }
        public bool estado { get; set; }
        public DateTime fechahora { get; set; }
        public int id { get; set; }
        public string observac { get; set; }
        public usuario usuario { get; set; }
    }

    public partial class ItRecaudoVerifica_Result
    {
        /// <summary>
        /// debito and credito are non-nullable decimals; the ex variants below are separate
        /// amounts.
        /// </summary>
        public string cuentaID { get; set; }
        public string detalle { get; set; }
        public decimal debito { get; set; }
        public decimal credito { get; set; }
        public string nomtercero { get; set; }
        public string nomccosto { get; set; }
        public string cuotadocr { get; set; }
        public int? docrelaID { get; set; }
        public string tipnumdocrela { get; set; }
        /// <summary>
        /// The @ prefix lets the C# keyword base serve as a property name; the property itself is
        /// named base, and base2 beside it is nullable.
        /// </summary>
        public decimal @base { get; set; }
        public decimal? base2 { get; set; }
        /// <summary>
        /// auto defaults to false.
        /// </summary>
        public bool auto { get; set; }
        public string ref1 { get; set; }
        public string ref2 { get; set; }
        public string ref3 { get; set; }
        public int areadatosID { get; set; }
        public string nomareadatos { get; set; }
        public string nomcuenta { get; set; }
        public decimal debitoex { get; set; }
        public decimal creditoex { get; set; }
        public string refpagoexterna { get; set; }
        public bool transacbancariacliente { get; set; }
        /// <summary>
        /// fechatransacbancaria is nullable and stays null when transacbancariacliente is false,
        /// unless the producer sets it.
        /// </summary>
        public DateTime? fechatransacbancaria { get; set; }
        public string bancotransacbancariaID { get; set; }
        public string nombancotransacbancaria { get; set; }
    }

    public partial class ItartGeneralResult
    {
        /// <summary>
        /// itartrID is nullable and cantidad is an int here, while other item results hold cantidad
        /// as a decimal.
        /// </summary>
        public int id { get; set; }
        public int? itartrID { get; set; }
        public int documentID { get; set; }
        public string articuloID { get; set; }
        public int cantidad { get; set; }
        public string estado { get; set; }
        /// <summary>
        /// despachodirecto is a nullable bool with three states.
        /// </summary>
        public bool? despachodirecto { get; set; }
        public string ordenpadre { get; set; }
        public int empresaID { get; set; }
    }

    public partial class ProcesoResult
    {
        /// <summary>
        /// id is an int while idpadre is a string; parametros and resultado carry text.
        /// </summary>
        public int id { get; set; }
        public string idpadre { get; set; }
        public int estado { get; set; }
        public string versionfila { get; set; }
        public string parametros { get; set; }
        public string resultado { get; set; }
    }

    public partial class QueueDocument
    {
        /// <summary>
        /// documentoID is nullable, estadoproceso is a short, and TipoDoc holds a tipodoc object
        /// alongside the tipo string.
        /// </summary>
        public int? documentoID { get; set; }
        public string estado { get; set; }
        public short estadoproceso { get; set; }
        /// <summary>
        /// estadohistorico defaults to false.
        /// </summary>
        public bool estadohistorico { get; set; }
        public string estadofludoc { get; set; }
        public string numero { get; set; }
        public string tipo { get; set; }
        public tipodoc TipoDoc { get; set; }
        public string versionfila { get; set; }
    }

    public partial class TipodocGrupoResult
    {
        /// <summary>
        /// Two-string shape.
        /// </summary>
        public string codigo { get; set; }
        public string nombre { get; set; }
    }

    public partial class TipodocResult
    {
        /// <summary>
        /// inactivo and areadatosID are non-nullable and read false and 0 when unset.
        /// </summary>
        public string codigo { get; set; }
        public string nombre { get; set; }
        public string clasedoc { get; set; }
        public bool inactivo { get; set; }
        public int areadatosID { get; set; }
        public string nomclasedoc { get; set; }
    }
}

namespace ERP.Entities.Results.DocumentManagament
{
    public partial class ClasifiDocResult
    {
        /// <summary>
        /// nomprocenegocio is a string.
        /// </summary>
        public int id { get; set; }
        public string codigo { get; set; }
        public string nombre { get; set; }
        public string nomprocenegocio { get; set; }
    }

    public partial class ProceNegocioResult
    {
        /// <summary>
        /// Same id, codigo and nombre fields as ClasifiDocResult without nomprocenegocio.
        /// </summary>
        public int id { get; set; }
        public string nombre { get; set; }
        public string codigo { get; set; }
    }
}

namespace ERP.Entities.Results.FixedAssets
{
    public partial class AtfActivoResult
    {
        /// <summary>
        /// id is a long while atfactivopadre is a string.
        /// </summary>
        public long id { get; set; }
        public string codigo { get; set; }
        public string nombre { get; set; }
        public string atfactivopadre { get; set; }
        public bool esactivoprincipal { get; set; }
    }

    public partial class AtfFactorConsumoResult
    {
        /// <summary>
        /// Same shape as FideProgramaSearchResult.
        /// </summary>
        public int id { get; set; }
        public string codigo { get; set; }
        public string nombre { get; set; }
    }

    public partial class AtfGrupoActivoResult
    {
        /// <summary>
        /// tipoactivo is a string.
        /// </summary>
        public int id { get; set; }
        public string codigo { get; set; }
        public string nombre { get; set; }
        public string tipoactivo { get; set; }
    }

    public partial class AtfItfactorConsumoResult
    {
        /// <summary>
        /// factorconsumoID is a decimal here but an int in SaldosParaDepreciarResult.
        /// </summary>
        public int id { get; set; }
        public decimal factorconsumoID { get; set; }
        public string nomfactorconsumo { get; set; }
        public DateTime fechahasta { get; set; }
        public decimal cantidad { get; set; }
        public decimal factor { get; set; }
    }

    public partial class AtfLibroDepreciaActivoResult
    {
        /// <summary>
        /// activoID is a long, matching AtfActivoResult.id.
        /// </summary>
        public int id { get; set; }
        public int librodepreciaID { get; set; }
        public long activoID { get; set; }
        public string activocodigo { get; set; }
        public string nomactivo { get; set; }
        public string activado { get; set; }
        public int metododeprecia { get; set; }
        public DateTime fechaadquisicion { get; set; }
        /// <summary>
        /// The cost, shrinkage and salvage amounts are strings here, so arithmetic needs parsing
        /// first.
        /// </summary>
        public string vrprecioadquisicion { get; set; }
        public string vrotroscostos { get; set; }
        public string vrcostodesmantela { get; set; }
        public string vrvalormerma { get; set; }
        public string vrsalvamento { get; set; }
        public string consumoestimado { get; set; }
        /// <summary>
        /// fechabaja is a non-nullable DateTime, so an asset without a disposal date reads
        /// DateTime.MinValue.
        /// </summary>
        public DateTime fechabaja { get; set; }
        public string vidautil { get; set; }
        public string periodosdeprecia { get; set; }
        /// <summary>
        /// estado is an int shown through nomestado, and metododeprecia is an int shown through
        /// nommetododeprecia.
        /// </summary>
        public int estado { get; set; }
        public string nomlibrodeprecia { get; set; }
        public string nommetododeprecia { get; set; }
        public string nomestado { get; set; }
    }

    public partial class AtfLibroDepreciaResult
    {
        public int id { get; set; }
        public string codigo { get; set; }
        public string nombre { get; set; }
        /// <summary>
        /// metodo is a string here, while other classes hold metododeprecia as an int.
        /// </summary>
        public string metodo { get; set; }
    }

    public partial class AtfPerfilContabResult
    {
        /// <summary>
        /// Same shape as FideProgramaSearchResult.
        /// </summary>
        public int id { get; set; }
        public string codigo { get; set; }
        public string nombre { get; set; }
    }

    public partial class AtfUbicacionActivoResult
    {
        /// <summary>
        /// id is nullable here.
        /// </summary>
        public int? id { get; set; }
        public string codigo { get; set; }
        public string nombre { get; set; }
    }

    public partial class SaldosParaDepreciarResult
    {
        /// <summary>
        /// Counterpart of SaldosParaDepreciar_Result with VrSaldo and VrSaldoDep capitalised and
        /// three extra fields.
        /// </summary>
        public int areadatosID { get; set; }
        public string articuloID { get; set; }
        public string ccostoID { get; set; }
        public string ctadepID { get; set; }
        public string ctagasto2ID { get; set; }
        public string ctagastoID { get; set; }
        public string cuentaID { get; set; }
        public int empresaID { get; set; }
        public string meses { get; set; }
        public string nomareadatos { get; set; }
        public decimal VrSaldo { get; set; }
        public decimal VrSaldoDep { get; set; }
        public decimal psalva { get; set; }
        public decimal vrsalva { get; set; }
        /// <summary>
        /// SaldoRestDepreciar is its own settable decimal; the class does not compute it from
        /// VrSaldo and VrSaldoDep.
        /// </summary>
        public decimal SaldoRestDepreciar { get; set; }
        public int metododeprecia { get; set; }
        public int librodepreciaID { get; set; }
        public int factorconsumoID { get; set; }
        public string consumoestimado { get; set; }
        public string nomlibrodeprecia { get; set; }
        public string nomcuentaactivofijo { get; set; }
        public int areadatosdepreciaID { get; set; }
        public string nommetododeprecia { get; set; }
    }
}

namespace ERP.Entities.Results.General
{
    public partial class CompanyPriceSettingResult
    {
        /// <summary>
        /// The three mode fields are strings; FactorRedondPrecio is a non-nullable decimal that
        /// reads 0 when unset.
        /// </summary>
        public string CalcPrecioConRentabilidad { get; set; }
        public string RedondeoPrecioAuto { get; set; }
        public decimal FactorRedondPrecio { get; set; }
        public string PredetPreciosPOS { get; set; }
        public string FormulaRedondPrecios { get; set; }
    }

    public partial class EmpresaWPResult
    {
        /// <summary>
        /// ano and mes are ints; every other field here is a string.
        /// </summary>
        public int ano { get; set; }
        public string cccontador { get; set; }
        public string ccreplegal { get; set; }
        public string ccrevfiscal { get; set; }
        public string ciudadID { get; set; }
        public string contador { get; set; }
        public string digver { get; set; }
        public string direccion { get; set; }
        public int mes { get; set; }
        public string nit { get; set; }
        public string nombre { get; set; }
        public string nombrec { get; set; }
        public string regimen { get; set; }
        public string replegal { get; set; }
        public string revfiscal { get; set; }
        public string telefono1 { get; set; }
        public string telefono2 { get; set; }
        public string telmovil { get; set; }
        public string tipopuc { get; set; }
        public string tpcontador { get; set; }
        public string tprevfiscal { get; set; }
        public string ciudad { get; set; }
        public string dpto { get; set; }
    }

    public partial class FechaResult
    {
        /// <summary>
        /// codigo is a nullable DateTime and nombre a non-nullable DateTime, despite their names.
        /// </summary>
        public DateTime? codigo { get; set; }
        public DateTime nombre { get; set; }
    }

    public partial class LogTransacResult
    {
        /// <summary>
        /// fechaoper and fechadoc are non-nullable DateTime.
        /// </summary>
        public int id { get; set; }
        public string usuario { get; set; }
        public DateTime fechaoper { get; set; }
        public string tipooper { get; set; }
        public string tipo { get; set; }
        public string numero { get; set; }
        public DateTime fechadoc { get; set; }
        public string terceroID { get; set; }
        public string articuloID { get; set; }
        public string logpcname { get; set; }
        public string observa { get; set; }
        public string nomtercero { get; set; }
        public string nomarticulo { get; set; }
        public string nomtipooper { get; set; }
    }

    public partial class ParamconfigResult
    {
        /// <summary>
        /// Id and Valor are both strings.
        /// </summary>
        public string Id { get; set; }
        public string Valor { get; set; }
    }

    public partial class RptDefResult
    {
        /// <summary>
        /// id, empresaID and tipodocID are ints; predet and definicion are strings.
        /// </summary>
        public int empresaID { get; set; }
        public string grupo { get; set; }
        public int id { get; set; }
        public string infbase { get; set; }
        public string nombre { get; set; }
        public string aliasx { get; set; }
        public string nomtipodoc { get; set; }
        public int tipodocID { get; set; }
        public string definicion { get; set; }
        public string predet { get; set; }
    }
}

namespace ERP.Entities.Results.IFRS
{
    public partial class NicfResult
    {
        /// <summary>
        /// codigox is a string, as in CuentaResult.
        /// </summary>
        public int id { get; set; }
        public string codigox { get; set; }
        public string nombre { get; set; }
    }

    public partial class NiifTaxonomiaResult
    {
        /// <summary>
        /// niiftaxonomia holds an object beside flattened fields, including a separate int id.
        /// </summary>
        public niiftaxonomia niiftaxonomia { get; set; }
        public int id { get; set; }
        public int taxocomponenteID { get; set; }
        public string nomxbrlc { get; set; }
        public string nomtaxocomponente { get; set; }
        public string prefijo { get; set; }
        public string referencia { get; set; }
        public string tipo { get; set; }
        public string xbrlccodigo { get; set; }
        public int xbrlcID { get; set; }
    }

    public partial class RevelacionResult
    {
        /// <summary>
        /// codigo is a nullable int here.
        /// </summary>
        public int id { get; set; }
        public int? codigo { get; set; }
        public string nombre { get; set; }
        public bool inactivo { get; set; }
        public string nota { get; set; }
        public string tipo { get; set; }
    }
}

namespace ERP.Entities.Results.Integration
{
    public partial class TmpImportacionesFacturaResumidaResult
    {
        /// <summary>
        /// Hoja is capitalised while archivo is not.
        /// </summary>
        public string archivo { get; set; }
        public string Hoja { get; set; }
    }
}

namespace ERP.Entities.Results.Integration.Vision
{
    public partial class ExamDoc_Result
    {
        /// <summary>
        /// fecha is a non-nullable DateTime while logfecreo is nullable.
        /// </summary>
        public DateTime fecha { get; set; }
        public DateTime? logfecreo { get; set; }
        public string logusucreo { get; set; }
        /// <summary>
        /// anulado, revisado and costeado default to false; numimpre defaults to 0.
        /// </summary>
        public bool anulado { get; set; }
        public string tipo { get; set; }
        public string numero { get; set; }
        public string clasedoc { get; set; }
        public string nomtipodoc { get; set; }
        public string terceroID { get; set; }
        public string nombrecompleto { get; set; }
        public string vendedorID { get; set; }
        public string nomvendedor { get; set; }
        public string cobradorID { get; set; }
        public string nomcobrador { get; set; }
        public decimal vrtotal { get; set; }
        public string DetalleDelDocumento { get; set; }
        public string logpcname { get; set; }
        public string tipoafecta { get; set; }
        public string numafecta { get; set; }
        public bool revisado { get; set; }
        public int numimpre { get; set; }
        public string numexterno { get; set; }
        public string bodegaID { get; set; }
        public string bodega2ID { get; set; }
        /// <summary>
        /// Every tax and subtotal amount from vriva to vrdto is nullable, unlike vrtotal.
        /// </summary>
        public decimal? vriva { get; set; }
        public decimal? vrretef { get; set; }
        public decimal? vrretei { get; set; }
        public decimal? vrreteic { get; set; }
        public decimal? vrfletes { get; set; }
        public decimal? vripocon { get; set; }
        public decimal? vrsubtotal { get; set; }
        public decimal? vrexcento { get; set; }
        public decimal? vrgravado { get; set; }
        public decimal? vrdto { get; set; }
        public bool costeado { get; set; }
        public decimal? vrretecree { get; set; }
        public int? areadatosID { get; set; }
        public int empresaID { get; set; }
        /// <summary>
        /// tasacambioID, tasacambiof and vrtotalextranjero are nullable.
        /// </summary>
        public int? tasacambioID { get; set; }
        public decimal? tasacambiof { get; set; }
        public decimal? vrtotalextranjero { get; set; }
        public string monedaext { get; set; }
        public int id { get; set; }
        public string nomciudadtercero { get; set; }
        public string ccostoID { get; set; }
        public string NombreCcosto { get; set; }
        public string NomEstado { get; set; }
    }

    public partial class VisionPedidoResult
    {
        /// <summary>
        /// cantidadpres and vrtotal are decimals while vriva, vrunit, vrprecio and piva are
        /// strings.
        /// </summary>
        public string bodegaID { get; set; }
        public string articuloID { get; set; }
        public decimal cantidadpres { get; set; }
        public string clienteID { get; set; }
        public string codbar { get; set; }
        public string codigo { get; set; }
        public string detalle { get; set; }
        public DateTime? fecha { get; set; }
        public string listprecioID { get; set; }
        public string nombrepres { get; set; }
        public string piva { get; set; }
        public string tiponum { get; set; }
        public string vendedorID { get; set; }
        public string vriva { get; set; }
        public decimal vrtotal { get; set; }
        public string vrunit { get; set; }
        /// <summary>
        /// tarivaID is an int here but a string in ArticuloResult.
        /// </summary>
        public int tarivaID { get; set; }
        public string vrprecio { get; set; }
        public string tipo { get; set; }
        public string numero { get; set; }
    }
}

namespace ERP.Entities.Results.Inventory
{
    public partial class ArticuloBusquedaResult
    {
        /// <summary>
        /// inactivo defaults to false; the rest are strings.
        /// </summary>
        public string codigo { get; set; }
        public string detalle { get; set; }
        public bool inactivo { get; set; }
        public string nombrepres { get; set; }
        public string tipo { get; set; }
    }

    public partial class ArticuloRecosteoResult
    {
        /// <summary>
        /// ArticuloSugeridoParaCosteoItinventResult below carries only the first two of these
        /// fields.
        /// </summary>
        public string ArticuloID { get; set; }
        public DateTime FechaDesdeRecosteo { get; set; }
        public bool Seleccionado { get; set; }
        public string ArticuloCod { get; set; }
        /// <summary>
        /// DocumentoID is nullable, while DocumentoRecID is not.
        /// </summary>
        public int? DocumentoID { get; set; }
        public string EntradaDoc { get; set; }
        public string PrefNumDoc { get; set; }
        public string DocumentoTip { get; set; }
        public int DocumentoRecID { get; set; }
    }

    public partial class ArticuloResult
    {
        /// <summary>
        /// articulobaseID is a long and articulobasepadreID a nullable long; impoconsumo is
        /// nullable.
        /// </summary>
        public string codigo { get; set; }
        public string detalle { get; set; }
        public string grupoctasID { get; set; }
        public string grupoID { get; set; }
        public string ccostoID { get; set; }
        public bool inactivo { get; set; }
        public string lineaID { get; set; }
        public string marcaID { get; set; }
        public string nombrepres { get; set; }
        public string tarivaID { get; set; }
        public string piva { get; set; }
        public string tipo { get; set; }
        public string nomtariva { get; set; }
        public string codigo2 { get; set; }
        public string codigo3 { get; set; }
        public string refprovee { get; set; }
        public long articulobaseID { get; set; }
        public long? articulobasepadreID { get; set; }
        /// <summary>
        /// entidadderivada is a plain int.
        /// </summary>
        public int entidadderivada { get; set; }
        public decimal? impoconsumo { get; set; }
        public string nomgrupo { get; set; }
        public string nomlinea { get; set; }
        public string nommarca { get; set; }
        public string nomgrupoctas { get; set; }
    }

    public partial class ArticuloSugeridoParaCosteoItinventResult
    {
        /// <summary>
        /// FechaDesdeRecosteo is non-nullable.
        /// </summary>
        public string ArticuloID { get; set; }
        public DateTime FechaDesdeRecosteo { get; set; }
    }

    public partial class BodegaResult
    {
        /// <summary>
        /// nomaredatos is spelled as it stands; anything binding by name must use it exactly.
        /// </summary>
        public string codigo { get; set; }
        public string nombre { get; set; }
        public int areadatosID { get; set; }
        public string bodegapadreID { get; set; }
        public int empresabodegaID { get; set; }
        public string nomaredatos { get; set; }
        public string nombodegapadre { get; set; }
    }

    public partial class BodegaSearchResult
    {
        /// <summary>
        /// paisID is an int here, while DptoResult.paisID is a string.
        /// </summary>
        public string bodegaID { get; set; }
        public string nombre { get; set; }
        public int areadatosID { get; set; }
        public int paisID { get; set; }
        public int empresabodegaID { get; set; }
        public string text { get; set; }
    }

    public partial class SaldosArtBod_Result
    {
        /// <summary>
        /// Single nullable decimal.
        /// </summary>
        public decimal? SaldoCant { get; set; }
    }

    public partial class SaldosArtKitProdResult
    {
        /// <summary>
        /// agregar and cant are writable fields next to the balance; the class does not tie them
        /// together.
        /// </summary>
        public string articuloID { get; set; }
        public string kitID { get; set; }
        public string nomarticulo { get; set; }
        public string nomkit { get; set; }
        public decimal saldocant { get; set; }
        public bool agregar { get; set; }
        public int cant { get; set; }
    }

    public partial class SaldosArt_V
    {
        /// <summary>
        /// SaldoCant is a non-nullable decimal here.
        /// </summary>
        public string articuloID { get; set; }
        public string nomarticulo { get; set; }
        public string bodegaID { get; set; }
        public decimal SaldoCant { get; set; }
    }
}

namespace ERP.Entities.Results.Locale
{
    public partial class BarrioResult
    {
        /// <summary>
        /// ciudadID is a string; inactivo defaults to false.
        /// </summary>
        public string codigo { get; set; }
        public string nombre { get; set; }
        public string ciudadID { get; set; }
        public string nomCiudad { get; set; }
        public bool inactivo { get; set; }
    }

    public partial class CiudadResult
    {
        /// <summary>
        /// seleccionada is a bool that defaults to false.
        /// </summary>
        public bool seleccionada { get; set; }
        public string codigo { get; set; }
        public string nombre { get; set; }
        public string dptoID { get; set; }
        public string nomDpto { get; set; }
    }

    public partial class CorregimientoResult
    {
        /// <summary>
        /// Same shape as BarrioResult without inactivo.
        /// </summary>
        public string codigo { get; set; }
        public string nombre { get; set; }
        public string ciudadID { get; set; }
        public string nomCiudad { get; set; }
    }

    public partial class DptoResult
    {
        /// <summary>
        /// paisID is a string here.
        /// </summary>
        public string codigo { get; set; }
        public string nombre { get; set; }
        public string paisID { get; set; }
        public string nomPais { get; set; }
    }

    public partial class PaisResult
    {
        /// <summary>
        /// empresaID is a non-nullable int.
        /// </summary>
        public string codigo { get; set; }
        public string nombre { get; set; }
        public int empresaID { get; set; }
    }

    public partial class ZonaResult
    {
        /// <summary>
        /// Two-string shape.
        /// </summary>
        public string codigo { get; set; }
        public string nombre { get; set; }
    }
}

namespace ERP.Entities.Results.Payroll
{
    public partial class ConceptoFijoResult
    {
        /// <summary>
        /// contratoID is nullable, while valorfijo, cada and ValorCredito read 0 when unset.
        /// </summary>
        public int id { get; set; }
        public bool liquidar { get; set; }
        public string conceptonomina { get; set; }
        public string contrato { get; set; }
        public string nomina { get; set; }
        public decimal valorfijo { get; set; }
        public int cada { get; set; }
        public string nominaID { get; set; }
        public string conceptonominaID { get; set; }
        public int? contratoID { get; set; }
        public string numcontrato { get; set; }
        public string terceroID { get; set; }
        public decimal ValorCredito { get; set; }
        public string Nota { get; set; }
        /// <summary>
        /// contratoactivo defaults to false.
        /// </summary>
        public bool contratoactivo { get; set; }
    }

    public partial class ConceptonominaResult
    {
        /// <summary>
        /// Mixes flat strings with a conceptonomina object and a list of further conceptonomina
        /// objects that is null until assigned.
        /// </summary>
        public string codigo { get; set; }
        public string nombre { get; set; }
        public string clase { get; set; }
        public string SubClase { get; set; }
        public string tipo { get; set; }
        public int formulaID { get; set; }
        public string codigoformula { get; set; }
        public string nomformula { get; set; }
        public string terceroID { get; set; }
        public string nomtercero { get; set; }
        public string tipofondo { get; set; }
        public conceptonomina conceptonomina { get; set; }
        public string varbase { get; set; }
        public string varporcen { get; set; }
        public string exportplantillanovedades { get; set; }
        public string exportplantillaconcefijos { get; set; }
        public List<conceptonomina> ConceptosDependientes { get; set; }
        /// <summary>
        /// The two rounding groups each hold a bool, a formula string and a decimal factor, set
        /// independently.
        /// </summary>
        public bool aplicarredondeoparticular { get; set; }
        public string formulaparticularredondeo { get; set; }
        public decimal factorparticularredondeo { get; set; }
        public bool aplicarredondeoparticularbase { get; set; }
        public string formulaparticularredondeobase { get; set; }
        public decimal factorparticularredondeobase { get; set; }
    }

    public partial class ContratoResult
    {
        /// <summary>
        /// Four plain fields.
        /// </summary>
        public int id { get; set; }
        public string nomempleado { get; set; }
        public string numcontrato { get; set; }
        public string terceroID { get; set; }
    }

    public partial class DiaNoLaboralResult
    {
        public int id { get; set; }
        public DateTime fecha { get; set; }
        public string descripcion { get; set; }
        /// <summary>
        /// año uses a non-ASCII identifier; anything binding by name must match it exactly.
        /// </summary>
        public int año { get; set; }
        public int mes { get; set; }
        public string mesnombre { get; set; }
    }

    public partial class DocumentoNominaResult
    {
        /// <summary>
        /// Several values appear twice under names that differ only in case (documentoID and
        /// DocumentoID, fecha and Fecha, numero and Numero, anulado and Anulado); each must be set
        /// on its own.
        /// </summary>
        public int documentoID { get; set; }
        public int id { get; set; }
        public string numero { get; set; }
        public DateTime fecha { get; set; }
        public DateTime fechaexpedicion { get; set; }
        public DateTime fecfac { get; set; }
        public bool anulado { get; set; }
        public int beneficiarioID { get; set; }
        public int penefilegalID { get; set; }
        public int empresaID { get; set; }
        public string razonsocial1 { get; set; }
        public string codigousuario { get; set; }
        public string estado { get; set; }
        public string fenvio { get; set; }
        public string usuarioenvio { get; set; }
        public string femail { get; set; }
        public string usuarioemail { get; set; }
        public bool estadomail { get; set; }
        public string idmensaje { get; set; }
        public string checkeo { get; set; }
        public string fcheckeo { get; set; }
        public string usuariocheckeo { get; set; }
        public bool Anulado { get; set; }
        /// <summary>
        /// Clasedoc, Empresa and Tipodoc hold objects, not keys.
        /// </summary>
        public clasedoc Clasedoc { get; set; }
        public int DocumentoID { get; set; }
        public empresa Empresa { get; set; }
        public DateTime Fecha { get; set; }
        /// <summary>
        /// Inventariado is a string here but a bool in DocumentoProcesoResult and
        /// DocumentoContabInventarioDifResult.
        /// </summary>
        public string Inventariado { get; set; }
        public string Numero { get; set; }
        public tipodoc Tipodoc { get; set; }
        public decimal Vrtotal { get; set; }
    }

    public partial class ItprestacionsocialSaldo_Result
    {
        /// <summary>
        /// Each amount and day count is paired with a Liquidado counterpart; all are non-nullable
        /// decimals.
        /// </summary>
        public int Ano { get; set; }
        public string Claseconcepto { get; set; }
        public int ContratoID { get; set; }
        public int EmpresaID { get; set; }
        public decimal Valor { get; set; }
        public decimal Dias { get; set; }
        public decimal Diasfiscal { get; set; }
        public DateTime Fecha { get; set; }
        public string Subtipodoc { get; set; }
        public decimal ValorLiquidado { get; set; }
        public decimal DiasLiquidados { get; set; }
        public decimal DiasfiscalLiquidados { get; set; }
        public int DocumentID { get; set; }
    }

    public partial class LimiteResult
    {
        /// <summary>
        /// Clase and Subclase are nullable, while the bounds and the two flags are not.
        /// </summary>
        public int Id { get; set; }
        public int? Clase { get; set; }
        public decimal Devengodesde { get; set; }
        public decimal Devengohasta { get; set; }
        public bool EsPorcentaje { get; set; }
        public bool EsUVT { get; set; }
        public DateTime Fechafin { get; set; }
        public DateTime Fechaini { get; set; }
        public decimal Limiteinf { get; set; }
        public decimal Limitesup { get; set; }
        /// <summary>
        /// Periodos is a non-nullable int.
        /// </summary>
        public int Periodos { get; set; }
        public int? Subclase { get; set; }
    }

    public partial class NomiOrdenPago_Result
    {
        /// <summary>
        /// terceroID is an int here, unlike most other result types in this file where it is a
        /// string.
        /// </summary>
        public string nomter { get; set; }
        public int terceroID { get; set; }
        public string cuentabancaria { get; set; }
        /// <summary>
        /// totpagar is nullable.
        /// </summary>
        public decimal? totpagar { get; set; }
    }

    public partial class NomiResuLiquidaNomina_Result
    {
        /// <summary>
        /// Single non-nullable int.
        /// </summary>
        public int contratoID { get; set; }
    }

    public partial class NominaResult
    {
        public string codigo { get; set; }
        public string nombre { get; set; }
        /// <summary>
        /// periocidadnomina holds an object, not a key.
        /// </summary>
        public periocidadnomina periocidadnomina { get; set; }
    }

    public partial class PeriocidadNominaResult
    {
        /// <summary>
        /// codigo is an int here, while most classes in this file hold codigo as a string.
        /// </summary>
        public int codigo { get; set; }
        public string nombre { get; set; }
        public int dias { get; set; }
        public string diaspagar { get; set; }
        public string tipo { get; set; }
        public DateTime FechaInicio { get; set; }
    }

    public partial class PeriodoNomiResult
    {
        /// <summary>
        /// periodonomi holds an object beside the flattened fields; numeroperiodo and diasapagar
        /// are strings.
        /// </summary>
        public DateTime fechainicio { get; set; }
        public DateTime fechafin { get; set; }
        public int id { get; set; }
        public string nomperiocidad { get; set; }
        public int periocidadnominaID { get; set; }
        public string tipo { get; set; }
        public string numeroperiodo { get; set; }
        public string diasapagar { get; set; }
        public periodonomi periodonomi { get; set; }
        public int year { get; set; }
        /// <summary>
        /// year and fechastring are set independently of fechainicio and fechafin.
        /// </summary>
        public string fechastring { get; set; }
    }

    public partial class ReteResultadoResult
    {
        /// <summary>
        /// Orden is a decimal.
        /// </summary>
        public int ClaseRetecodigoid { get; set; }
        public int ContratoID { get; set; }
        public string Detalle { get; set; }
        public int DocumentID { get; set; }
        public DateTime Fecha { get; set; }
        public int Id { get; set; }
        public string Nombre { get; set; }
        public string TerceroID { get; set; }
        public decimal Valor { get; set; }
        public decimal Orden { get; set; }
        public string Nombreclaseretecodigo { get; set; }
    }

    public partial class TranSaldosPrestacionSocial_Result
    {
    }

    public partial class conceptosPorAusentismoResult
    {
        /// <summary>
        /// id is an int; the other fields are strings.
        /// </summary>
        public string conceptoausentismoID { get; set; }
        public string conceptoID { get; set; }
        public int id { get; set; }
        public string nombreConcepto { get; set; }
        public string nombreConceptoAusentismo { get; set; }
        public string solotiempo { get; set; }
    }
}

namespace ERP.Entities.Results.Payroll.Taxes
{
    public partial class ConceptoReteCodResult
    {
        /// <summary>
        /// Wraps a single conceptoretecod object.
        /// </summary>
        public conceptoretecod conceptoretecod { get; set; }
    }

    public partial class EmpleadoResult
    {
        /// <summary>
        /// Wraps a single empleado object.
        /// </summary>
        public empleado empleado { get; set; }
    }

    public partial class ReteCodigoResult
    {
        /// <summary>
        /// Wraps a retecodigo object plus clasestring.
        /// </summary>
        public retecodigo retecodigo { get; set; }
        public string clasestring { get; set; }
    }

    public partial class ReteDeducMensualResult
    {
        /// <summary>
        /// Wraps a single retededucmensual object.
        /// </summary>
        public retededucmensual retededucmensual { get; set; }
    }

    public partial class RetePoliticaAplicaResult
    {
        /// <summary>
        /// fechainicio and fechafin are non-nullable DateTime.
        /// </summary>
        public int id { get; set; }
        public string terceroID { get; set; }
        public string procedimiento { get; set; }
        public string nomempleado { get; set; }
        public DateTime fechainicio { get; set; }
        public DateTime fechafin { get; set; }
        public string nomciudad { get; set; }
    }

    public partial class UvtResult
    {
        /// <summary>
        /// Wraps a single uvt object.
        /// </summary>
        public uvt uvt { get; set; }
    }
}

namespace ERP.Entities.Results.Projects
{
    public partial class ProyectosResult
    {
        /// <summary>
        /// areadatosID and empresaID are non-nullable ints.
        /// </summary>
        public int id { get; set; }
        public string codigo { get; set; }
        public string nombre { get; set; }
        public int areadatosID { get; set; }
        public int empresaID { get; set; }
    }
}

namespace ERP.Entities.Results.Sales.Customers
{
    public partial class TerVendResult
    {
        /// <summary>
        /// predet is a string here but a bool in TerGrupoResult.
        /// </summary>
        public string clienteID { get; set; }
        public string fupdate { get; set; }
        public int id { get; set; }
        public string nomvendedor { get; set; }
        public string predet { get; set; }
        public string terceroext { get; set; }
        public string vendedorID { get; set; }
    }
}

namespace ERP.Entities.Results.Sales.Loyalty
{
    public partial class NovePuntosResult
    {
        /// <summary>
        /// puntos is a string, so totals need parsing first.
        /// </summary>
        public string clienteID { get; set; }
        public int id { get; set; }
        public DateTime fecha { get; set; }
        public string puntos { get; set; }
        public string observa { get; set; }
    }
}

namespace ERP.Entities.Results.Sales.Prices
{
    public partial class ModeloPrecioResult
    {
        /// <summary>
        /// id is nullable; tipocostobase is an int shown through tipocostobasenom.
        /// </summary>
        public int? id { get; set; }
        public string metodocalc { get; set; }
        public int tipocostobase { get; set; }
        public string nombre { get; set; }
        public string formularedondeo { get; set; }
        /// <summary>
        /// factorredondeo is a non-nullable decimal.
        /// </summary>
        public decimal factorredondeo { get; set; }
        public string metodocalcnom { get; set; }
        public string tipocostobasenom { get; set; }
    }

    public partial class PrecioBuscArtResult
    {
        /// <summary>
        /// valor and valormiva are separate decimals; restric defaults to false.
        /// </summary>
        public string articuloID { get; set; }
        public string nomlistprecio { get; set; }
        public bool restric { get; set; }
        public decimal valor { get; set; }
        public decimal valormiva { get; set; }
    }

    public partial class PrecioResult
    {
        /// <summary>
        /// presentacionID is nullable; fcreo and fupdate are strings.
        /// </summary>
        public int id { get; set; }
        public string articuloID { get; set; }
        public string fcreo { get; set; }
        public string fupdate { get; set; }
        public string listprecioID { get; set; }
        public int? presentacionID { get; set; }
        public string putilidadauto { get; set; }
        public string putilidadauto2 { get; set; }
        public bool espos { get; set; }
        public decimal valor { get; set; }
        public decimal valormivaincl { get; set; }
    }
}

namespace ERP.Entities.Results.Sales.Promotions
{
    public partial class PromocionResult
    {
        /// <summary>
        /// fechaini and fechafin are non-nullable DateTime.
        /// </summary>
        public int id { get; set; }
        public string nombre { get; set; }
        public DateTime fechaini { get; set; }
        public DateTime fechafin { get; set; }
    }
}

namespace ERP.Entities.Results.Sales.Route
{
    public partial class DiaSemanaResult
    {
        /// <summary>
        /// id is an int here, while RutaVenDetResult.diasemana is a short.
        /// </summary>
        public int id { get; set; }
        public string nombre { get; set; }
    }

    public partial class RutaVenDetResult
    {
        /// <summary>
        /// The seven bools from lun to dom are independent flags beside diasemana, diames and
        /// frecuencia; the class does not keep them consistent.
        /// </summary>
        public int id { get; set; }
        public int orden { get; set; }
        public string clienteID { get; set; }
        public short diasemana { get; set; }
        public string diames { get; set; }
        public string tipoprogramacion { get; set; }
        /// <summary>
        /// fechainicio and fechafin are non-nullable, unlike FechaFin in RutaVenProgramaResult.
        /// </summary>
        public DateTime fechainicio { get; set; }
        public DateTime fechafin { get; set; }
        public string frecuencia { get; set; }
        public string nomcliente { get; set; }
        public int rutavenID { get; set; }
        public string vendedorID { get; set; }
        public int semana { get; set; }
        public string NombreRutaven { get; set; }
        /// <summary>
        /// cada and semana are plain ints.
        /// </summary>
        public int cada { get; set; }
        public bool lun { get; set; }
        public bool mar { get; set; }
        public bool mie { get; set; }
        public bool jue { get; set; }
        public bool vie { get; set; }
        public bool sab { get; set; }
        public bool dom { get; set; }
        public string nomdiasemana { get; set; }
        public string nomtipoprogramacion { get; set; }
        public string DescripcionProgramacion { get; set; }
    }

    public partial class RutaVenProgramaResult
    {
        /// <summary>
        /// FechaFin is nullable while FechaInicio is not; OrdenVisita is a string here, whereas
        /// orden is an int in the other route results.
        /// </summary>
        public string ClienteID { get; set; }
        public DateTime? FechaFin { get; set; }
        public DateTime FechaInicio { get; set; }
        public int Id { get; set; }
        public string NomCliente { get; set; }
        public string NomRuta { get; set; }
        public string OrdenVisita { get; set; }
        public string VendedorID { get; set; }
        public string NomVendedor { get; set; }
        public string UbicacionDireccion { get; set; }
    }

    public partial class RutaVenProgramacionDiaResult
    {
        /// <summary>
        /// Same keys as Rutaven_result without nomcliente.
        /// </summary>
        public DateTime fecha { get; set; }
        public int rutavenID { get; set; }
        public int rutavendetID { get; set; }
        public string clienteID { get; set; }
        public int orden { get; set; }
    }

    public partial class RutaVenResult
    {
        /// <summary>
        /// vendedorID is a string shown through nomvende.
        /// </summary>
        public int id { get; set; }
        public string nombre { get; set; }
        public string vendedorID { get; set; }
        public string nomvende { get; set; }
    }
}

namespace ERP.Entities.Results.SalesForce
{
    public partial class PdaResult
    {
        /// <summary>
        /// empresaID is a non-nullable int.
        /// </summary>
        public string codigo { get; set; }
        public string nombre { get; set; }
        public int empresaID { get; set; }
    }
}

namespace ERP.Entities.Results.Taxes
{
    public partial class TareteResult
    {
        /// <summary>
        /// claseimpuesto is a nullable int shown through nomclaseimpuesto.
        /// </summary>
        public string codigo { get; set; }
        public string nombre { get; set; }
        public string cuentaID { get; set; }
        public int? claseimpuesto { get; set; }
        public string nomclaseimpuesto { get; set; }
    }

    public partial class TarivaResult
    {
        /// <summary>
        /// piva is a string, as in ArticuloResult.
        /// </summary>
        public string codigo { get; set; }
        public string nombre { get; set; }
        public string piva { get; set; }
    }
}

namespace ERP.Entities.Results.ThirdParty
{
    public partial class TerGrupoResult
    {
        /// <summary>
        /// predet is a bool here; secundario is a string.
        /// </summary>
        public string grupoterID { get; set; }
        public int id { get; set; }
        public string nomgrupoter { get; set; }
        public bool predet { get; set; }
        public string secundario { get; set; }
        public string terceroID { get; set; }
    }
}

namespace ERP.Integration.Dtos.Results
{
    public partial class SolicitudAutorizaOperacionResult
    {
        /// <summary>
        /// estado and tipooperacion are ints, each shown through a matching name string.
        /// </summary>
        public int id { get; set; }
        public int estado { get; set; }
        public int tipooperacion { get; set; }
        public string nomestado { get; set; }
        public string operacion { get; set; }
        public string usuarioautoriza { get; set; }
        public string usuariosolicita { get; set; }
        public string nomoperacion { get; set; }
    }
}
