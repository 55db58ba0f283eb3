// Objetos de transferencia que devuelven los repositorios.
using System;
using System.Collections.Generic;

namespace ERP.Entities.DTO
{
    using ERP.Constants;

    public partial class DocumentoPendienteDTO
    {
        public string idsource { get; set; }
        public string itemsource { get; set; }
        /// <summary>
        /// Quantity kept as text, not a number, so callers must parse it before adding pending
        /// amounts.
        /// </summary>
        public string cantpendconfirmada { get; set; }
        public string numero { get; set; }
        public string tipo { get; set; }
    }

    public partial class ItartDTO
    {
        public int id { get; set; }
        public string item { get; set; }
        public int artID { get; set; }
        public string articuloID { get; set; }
        public decimal descuento { get; set; }
        public int pendentregar { get; set; }
        public string canttot { get; set; }
        public string disponible { get; set; }
        public string nomart { get; set; }
        public string vrneto { get; set; }
        /// <summary>
        /// vrtotal and descuento are decimal, while vrneto, vrneto2 and vriva are strings, so any
        /// sum across them needs parsing first.
        /// </summary>
        public decimal vrtotal { get; set; }
        public string vrneto2 { get; set; }
        public string vriva { get; set; }
        public decimal porcdesc2 { get; set; }
        public decimal tasaiva { get; set; }
        public string bodegaID { get; set; }
        public string nombodega { get; set; }
        public string tipo { get; set; }
        public string numero { get; set; }
        public bool aprobado { get; set; }
        public string lote { get; set; }
        /// <summary>
        /// Nullable, so a line may carry no date at all; readers must check HasValue before using
        /// it.
        /// </summary>
        public DateTime? fechapedpos { get; set; }
        public string OCcliente { get; set; }
        public string cantpendconfirmada { get; set; }
        /// <summary>
        /// Each entry repeats the pending quantity, numero and tipo as text, so one line can list
        /// several pending documents at once.
        /// </summary>
        public List<DocumentoPendienteDTO> docpendientes { get; set; }
        public int ordencompra { get; set; }
        /// <summary>
        /// Holds the shared EstadoDocumento instance: (EstadoDocumento)3 gives Cerrado, but
        /// (EstadoDocumento)69 gives null because no instance has that value, and (int) on a null
        /// estado throws because the cast reads Valor.
        /// </summary>
        public EstadoDocumento estado { get; set; }
        public LocalState estadolocal { get; set; }
    }

    public partial class documentoDTO
    {
        /// <summary>
        /// Nullable here, unlike the int id of ItartDTO, so code that builds a key from it must
        /// handle the missing case.
        /// </summary>
        public int? id { get; set; }
        /// <summary>
        /// Document type code; the model joins documento.tipo to tipodoc through tipodoc.codigo
        /// rather than an id, so this value is a code string.
        /// </summary>
        public string tipo { get; set; }
        public string numero { get; set; }
        public DateTime? fecha { get; set; }
        public string clasedoc { get; set; }
        public bool anulado { get; set; }
        public string bodegaID { get; set; }
        public string bodega2ID { get; set; }
        public decimal vrtotal { get; set; }
        public decimal vriva { get; set; }
        public DateTime? logfecreo { get; set; }
        public DateTime? logfecreopkt { get; set; }
        public string observac { get; set; }
        public string observac2 { get; set; }
        public string msjreqaprobcomer { get; set; }
        /// <summary>
        /// Code text of an EstadoDocumento: the implicit conversion turns Verificado into "2", and
        /// casting "2" back finds Verificado, while any code other than "1", "2" or "3" casts back
        /// to null.
        /// </summary>
        public string estado { get; set; }
        public string clienteID { get; set; }
        public string vendedorID { get; set; }
        public string nomcliente { get; set; }
        public string nomciudad { get; set; }
        public string nomvendedor { get; set; }
        public string versionfila { get; set; }
    }

    public partial class terceroDTO
    {
    }
}

namespace ERP.Entities.DTO.Accounting
{
    public partial class CuentaSearchDTO
    {
        public string codigo { get; set; }
        public string codigopadre { get; set; }
        public string nombre { get; set; }
        public bool tienemenor { get; set; }
    }
}

namespace ERP.Entities.DTO.Article
{
    public partial class ArticuloDTO
    {
        /// <summary>
        /// The whole mapped articulo row travels with the three name strings, which are separate
        /// values carried beside the entity.
        /// </summary>
        public articulo articulo { get; set; }
        public string nommarca { get; set; }
        public string nomgrupoart { get; set; }
        public string nomlinea { get; set; }
    }

    public partial class ProvArtDTO
    {
        public int id { get; set; }
        public string articuloID { get; set; }
        public string proveedorID { get; set; }
        /// <summary>
        /// Non-nullable, so an unset value is DateTime.MinValue (year 1), earlier than
        /// DateTimeFormats.DateFromMinimum (1900-01-01).
        /// </summary>
        public DateTime fechadesde { get; set; }
        public DateTime fechahasta { get; set; }
    }
}

namespace ERP.Entities.DTO.Commissions
{
    public partial class ObjVenResultadoDTO
    {
        public objvenresultado objvenresultado { get; set; }
    }

    public partial class ResulComiDTO
    {
        public resulcomi resulcomi { get; set; }
        public string idpadre { get; set; }
    }
}

namespace ERP.Entities.DTO.Document
{
    public partial class ItTranDTO
    {
        public ittran ittranx { get; set; }
    }
}

namespace ERP.Entities.DTO.FixedAssets
{
    public partial class AtfAssetSearchDTO
    {
        public long id { get; set; }
        public string codigo { get; set; }
        public string nombre { get; set; }
        public bool esactivoprincipal { get; set; }
        public string atfactivopadre { get; set; }
    }
}

namespace ERP.Entities.DTO.General
{
    public partial class EmpresaDTO
    {
        /// <summary>
        /// nomciudad is a separate string; the model links empresa.ciudad by ciudadID against
        /// ciudad.codigo, so the navigation and this name can be filled independently.
        /// </summary>
        public empresa empresa { get; set; }
        public string nomciudad { get; set; }
    }

    public partial class InfoEmpresaBancoDTO
    {
        public int empresaID { get; set; }
        public string empresaKS { get; set; }
        public string digverempresa { get; set; }
        public string cuentabancaria { get; set; }
        public string tipocuentabanc { get; set; }
        public string claseidempresa { get; set; }
        public string codigobanco { get; set; }
        public string nomtercerobanco { get; set; }
        public string tercerobancoID { get; set; }
    }
}

namespace ERP.Entities.DTO.Licensing
{
    public partial class CambiosAppDTO
    {
    }
}

namespace ERP.Entities.DTO.Payroll
{
    using ERP.Entities.Results.Payroll;

    public partial class ConceptoNovDTO
    {
        /// <summary>
        /// conceptonov is mapped to the th schema, not dbo, in the model configuration.
        /// </summary>
        public conceptonov conceptonov { get; set; }
    }

    public partial class ContratoDTO
    {
        public int id { get; set; }
        public int EmpresaID { get; set; }
        public decimal HorasTurnoLaboral { get; set; }
        public decimal DiasPeriocidad { get; set; }
        public string NominaID { get; set; }
        public string nomempleado { get; set; }
        public cargo cargo { get; set; }
        public string nomnomina { get; set; }
        public int areacostoID { get; set; }
        public string nomareacosto { get; set; }
        public string tipocotizante { get; set; }
        public decimal porceriesgo { get; set; }
        /// <summary>
        /// A plain bool, unlike the EstadoDocumento or code-string estado used on documents.
        /// </summary>
        public bool estado { get; set; }
        public DateTime fechafin { get; set; }
        public DateTime fechaini { get; set; }
        public string TerceroID { get; set; }
        public string NumContrato { get; set; }
        public int AreadatosID { get; set; }
        /// <summary>
        /// Nullable, so a contract may have no payroll periodicity row linked.
        /// </summary>
        public int? periocidadnominaID { get; set; }
        public decimal HorasMesLaboral { get; set; }
        public decimal DiasMesLaboral { get; set; }
        public decimal HorasTurnoLaboralAPagar { get; set; }
        public decimal Diasvaca { get; set; }
        public decimal Diasparavaca { get; set; }
        public string Tipoliquidacion { get; set; }
        public string Tipocontrato { get; set; }
        public string Tipovinculacion { get; set; }
        public string Ffinindemnizacion { get; set; }
        public string Motivoretiro { get; set; }
        public decimal salariovariableAplica { get; set; }
        public decimal auxtransAplica { get; set; }
        public decimal salfacprestAplica { get; set; }
        /// <summary>
        /// Each HistoSalarioDTO may have a null fechahasta, so a salary period in this list can be
        /// open-ended.
        /// </summary>
        public List<HistoSalarioDTO> SueldosbasicosAplican { get; set; }
        /// <summary>
        /// NomiResuLiquidaNomina_Result is registered as a keyless result with no table, so it can
        /// only be read from a query, never saved through the context.
        /// </summary>
        public NomiResuLiquidaNomina_Result InfoAjusteFinal { get; set; }
    }

    public partial class FondoEmpleadoDTO
    {
        /// <summary>
        /// Both bounds are non-nullable; an unset value defaults to DateTime.MinValue.
        /// </summary>
        public DateTime fdesde { get; set; }
        public DateTime fhasta { get; set; }
        public string fondoID { get; set; }
        public string terceroID { get; set; }
        public string tipo { get; set; }
        public string nomempleado { get; set; }
        public string nomfondo { get; set; }
    }

    public partial class HistoSalarioDTO
    {
        public int contratoID { get; set; }
        public DateTime fechadesde { get; set; }
        /// <summary>
        /// Nullable while fechadesde is not, so only the end of a salary period can be left open.
        /// </summary>
        public DateTime? fechahasta { get; set; }
        public int ID { get; set; }
        public decimal salfacprest { get; set; }
        public decimal auxtrans { get; set; }
        public decimal? horas { get; set; }
        public decimal salariobasico { get; set; }
        /// <summary>
        /// The full histosalario row sits beside the flattened salary fields above, so both may be
        /// read without reloading the entity.
        /// </summary>
        public histosalario histosalario { get; set; }
    }

    public partial class HorasLabDTO
    {
        public int empresaID { get; set; }
        public int periodonomiID { get; set; }
        public int ContratoID { get; set; }
        /// <summary>
        /// Entry, exit and hour count are nullable, so a row may carry a period with no recorded
        /// times.
        /// </summary>
        public DateTime? horaentrada { get; set; }
        public DateTime? horasalida { get; set; }
        public decimal? canthoraslab { get; set; }
        public DateTime fechainicio { get; set; }
        public DateTime fechafin { get; set; }
        public string numcontrato { get; set; }
        public string terceroID { get; set; }
        public string nomter { get; set; }
        public int? conceptonovID { get; set; }
        public int? histosalarioID { get; set; }
        /// <summary>
        /// The novelty concept row, optional as conceptonovID is nullable; conceptonov lives in the
        /// th schema.
        /// </summary>
        public conceptonov conceptonov { get; set; }
    }

    public partial class ItFormulaDTO
    {
        public formula formula { get; set; }
        public itformula itformula { get; set; }
        public bool formutieneconcepto { get; set; }
    }

    public partial class NomiPagoDTO
    {
        public int id { get; set; }
        public string cuentabanco { get; set; }
        public string ctatipo { get; set; }
        public string nombrecompleto { get; set; }
        public decimal valor { get; set; }
    }

    public partial class PeriodoNomiDTO
    {
        public periodonomi periodonomi { get; set; }
        public DateTime fechainicio { get; set; }
        public DateTime fechafin { get; set; }
        /// <summary>
        /// Day count kept as text, so it needs parsing before date arithmetic with fechainicio and
        /// fechafin.
        /// </summary>
        public string dias { get; set; }
    }
}

namespace ERP.Entities.DTO.Taxes
{
    public partial class TaReteSearchDTO
    {
        public string codigo { get; set; }
        public string nombre { get; set; }
        public decimal porcentaje { get; set; }
        public decimal baseminima { get; set; }
        /// <summary>
        /// Nullable, so a withholding search result may have no tax class.
        /// </summary>
        public int? claseimpuesto { get; set; }
        public string cuentaID { get; set; }
    }
}

namespace ERP.Entities.DTO.Voucher
{
    public partial class ConceptoFijoDTO
    {
        /// <summary>
        /// The conceptofijo row travels with payroll and contract text fields and a liquidar flag,
        /// carried next to the entity.
        /// </summary>
        public conceptofijo conceptofijo { get; set; }
        public string nomnomina { get; set; }
        public bool liquidar { get; set; }
        public string nomina { get; set; }
        /// <summary>
        /// Integer repeat count stored as a plain int, so an unset value is 0.
        /// </summary>
        public int cada { get; set; }
        public string contrato { get; set; }
        public string conceptonomina { get; set; }
    }
}
