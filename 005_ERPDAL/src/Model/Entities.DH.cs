// Entidades del ERP: una clase por tabla de dbo, con las columnas y navegaciones que usa la capa de datos.
using System;
using System.Collections.Generic;

namespace ERP.Entities
{
    public partial class departamento
    {
        /// <summary>
        /// Carries row data as auto-properties; the only behaviour is grupo.ToString, which returns
        /// nombre. documento is the widest class: it holds keys, amounts, flags and references to
        /// many other entities, plus nine item collections that start empty. Several links are
        /// stored twice, once as a key and once as an object, and a few columns appear under two
        /// names that differ only in letter case. Each of these is its own property, and nothing
        /// copies a value from one to the other. Non-nullable dates and numbers read
        /// DateTime.MinValue or 0 until assigned.
        /// </summary>
        public tercero tercerodeptofe { get; set; }
    }

    /// <summary>Cuenta de activos fijos que se deprecia, con su cuenta de depreciación acumulada, las de gasto y los datos de la depreciación (dbo.fnSaldosParaDepreciar).</summary>
    public partial class deprecia
    {
        public int id { get; set; }
        public int empresaID { get; set; }
        public string cuentaID { get; set; }
        /// <summary>
        /// cuentaID, ctadepID, ctagastoID and ctagasto2ID are bare string keys with no references
        /// beside them, so reaching the accounts themselves takes a separate lookup by these
        /// values.
        /// </summary>
        public string ctadepID { get; set; }
        public string ctagastoID { get; set; }
        public string ctagasto2ID { get; set; }
        public int meses { get; set; }
        /// <summary>
        /// psalva and vrsalva are separate decimals; setting one does not derive the other.
        /// </summary>
        public decimal psalva { get; set; }
        public decimal vrsalva { get; set; }
        public int metododeprecia { get; set; }
        public int librodepreciaID { get; set; }
        public int factorconsumoID { get; set; }
        public string consumoestimado { get; set; }
        public int areadatosdepreciaID { get; set; }
    }

    public partial class devolcausal
    {
    }

    public partial class dianolaboral
    {
        public DateTime fecha { get; set; }
        public int id { get; set; }
        public string descripcion { get; set; }
    }

    public partial class dircontactbase
    {
        public int id { get; set; }
        public string descripcion { get; set; }
    }

    public partial class direccionpostal
    {
        public int id { get; set; }
        public string ciudadID { get; set; }
        public int? dircontactbaseID { get; set; }
    }

    public partial class distriactividad
    {
    }

    public partial class distrisepara
    {
    }

    public partial class docnomi
    {
        public string prefijo { get; set; }
        public string numero { get; set; }
    }

    public partial class docnomicontrato
    {
        public int documentID { get; set; }
    }

    public partial class docpendiente
    {
        public string tipo { get; set; }
        public string idsource { get; set; }
        public string itemsource { get; set; }
        public string cantpendconfirmada { get; set; }
        public string numero { get; set; }
    }

    public partial class documento
    {
        public string tipo { get; set; }
        public string numero { get; set; }
        public int id { get; set; }
        public tercero tercero { get; set; }
        public bool anulado { get; set; }
        /// <summary>
        /// Nullable, so a document not yet stamped has no creation time rather than
        /// DateTime.MinValue; logfecreopkt below works the same way.
        /// </summary>
        public DateTime? logfecreo { get; set; }
        /// <summary>
        /// A short, so it holds values from -32768 to 32767; estadolocal and estadoproceso use the
        /// same type.
        /// </summary>
        public short estadofe { get; set; }
        public int empresaID { get; set; }
        public tipodoc tipodoc { get; set; }
        public bool imputado { get; set; }
        /// <summary>
        /// This collection, like the other eight item collections of documento, starts as an empty
        /// HashSet, so items can be added to a document built in code before it is saved.
        /// </summary>
        public ICollection<itdocumento> itdocumentos { get; set; } = new HashSet<itdocumento>();
        public int documentoID { get; set; }
        public string estado { get; set; }
        public bool eacredosem { get; set; }
        public DateTime fecha { get; set; }
        public string bodegaID { get; set; }
        public bodega bodega { get; set; }
        public decimal docpago { get; set; }
        public decimal vrdoc { get; set; }
        public string tipodocpredetlegalizaRC { get; set; }
        public string vendedorID { get; set; }
        public string numexterno { get; set; }
        public int? areadatosID { get; set; }
        public ICollection<ittran> ittrans { get; set; } = new HashSet<ittran>();
        public ICollection<itart> itarts { get; set; } = new HashSet<itart>();
        public ICollection<itfpago> itfpagos { get; set; } = new HashSet<itfpago>();
        public ICollection<itcontab> itcontabs { get; set; } = new HashSet<itcontab>();
        public ICollection<flujodoc> flujodocs { get; set; } = new HashSet<flujodoc>();
        public ICollection<itinvent> itinvents { get; set; } = new HashSet<itinvent>();
        public ICollection<itestadofe> itestadofes { get; set; } = new HashSet<itestadofe>();
        public areadatos areadatos { get; set; }
        /// <summary>
        /// terceroID1 is a separate string from terceroID further down, and the tercero, vendedor,
        /// penefilegal, terceroP and vendedorP references are further separate links to tercero.
        /// </summary>
        public string terceroID1 { get; set; }
        public string bodega2ID { get; set; }
        public decimal vrtotal { get; set; }
        public decimal vriva { get; set; }
        public DateTime? logfecreopkt { get; set; }
        public string observac { get; set; }
        public string observac2 { get; set; }
        public string msjreqaprobcomer { get; set; }
        /// <summary>
        /// documento keeps three independent ciudad references (ciudad, ciudadNombre, ciudadP)
        /// besides the string ciudadID and the int ciudadReteivaID; setting one changes none of the
        /// others.
        /// </summary>
        public ciudad ciudad { get; set; }
        public tercero vendedor { get; set; }
        public string versionfila { get; set; }
        public bool aprobado { get; set; }
        public short estadolocal { get; set; }
        public bool inventariado { get; set; }
        public bool revisado { get; set; }
        public string ciudadID { get; set; }
        public string terceroSucID { get; set; }
        public string forma { get; set; }
        public bool sincronizado { get; set; }
        public string estadofludoc { get; set; }
        public empresa empresa { get; set; }
        public int docnomicontratoID { get; set; }
        public bool nofacturavalormenor { get; set; }
        /// <summary>
        /// docrela1id and docrela1ID further down are two distinct properties, because C# names are
        /// case-sensitive. This one is a non-nullable int that reads 0 when unset, while docrela1ID
        /// can be null.
        /// </summary>
        public int docrela1id { get; set; }
        public bool costeado { get; set; }
        public int? docrela1ID { get; set; }
        public tercero penefilegal { get; set; }
        public DateTime? fecha1 { get; set; }
        public int periodonomiID { get; set; }
        public DateTime? fecha_ingmasivo { get; set; }
        public short estadoproceso { get; set; }
        public string prefijo { get; set; }
        public string cobradorID { get; set; }
        public bool estadohistorico { get; set; }
        public ccosto ccosto { get; set; }
        public string geocoordenadas { get; set; }
        public tarete tarete { get; set; }
        /// <summary>
        /// saldo is an int, so it holds whole units only, whereas vrdoc, vrtotal and the other
        /// amounts above are decimals.
        /// </summary>
        public int saldo { get; set; }
        public int departamentoID { get; set; }
        public DateTime fechapago { get; set; }
        public int ncuuid { get; set; }
        /// <summary>
        /// documento2 and documentotasa point to other documento objects, so a document can refer
        /// to another one through these references as well as through the int relation keys.
        /// </summary>
        public documento documento2 { get; set; }
        public string obsfe { get; set; }
        public string vence { get; set; }
        public decimal? valortax { get; set; }
        public decimal dctocondic { get; set; }
        public string monedaOtr { get; set; }
        /// <summary>
        /// TRM is an int, while trm further down is a decimal; being case-distinct properties, they
        /// hold separate values, and a rate such as 4123.45 fits only in trm.
        /// </summary>
        public int TRM { get; set; }
        public tarete tareteiva { get; set; }
        public string docnoaceptado { get; set; }
        public string cxpventasOr { get; set; }
        public string cxpventasMLOr { get; set; }
        public string cxpventasML { get; set; }
        public string concatenado { get; set; }
        public tercero terceroP { get; set; }
        public empleado empleadoP { get; set; }
        public int totalOtr { get; set; }
        public string totalML { get; set; }
        public vehiculo placaP { get; set; }
        public usuario solicitaP { get; set; }
        public usuario apruebaP { get; set; }
        public documento documentotasa { get; set; }
        public ciudad ciudadNombre { get; set; }
        public tercero vendedorP { get; set; }
        public string observacion1 { get; set; }
        public clasedoc claseP { get; set; }
        public tipodoc prefijoP { get; set; }
        public string totalOLE { get; set; }
        public string ivaOT { get; set; }
        public string baseOt { get; set; }
        public decimal costoOtrDoc { get; set; }
        public string nroInterno { get; set; }
        public string terceroID { get; set; }
        public string @base { get; set; }
        public string ivaML { get; set; }
        public string usuarioAprueba { get; set; }
        public int localizacionID { get; set; }
        public int sw { get; set; }
        public string cufe { get; set; }
        public string estadoFactElec { get; set; }
        public moneda monedaP { get; set; }
        public int ciudadReteivaID { get; set; }
        public ciudad ciudadP { get; set; }
        public string puntoVenta { get; set; }
        public decimal costoTotalML { get; set; }
        public decimal costoTotalOrML { get; set; }
        /// <summary>
        /// A string property named after the empleado type; the empleado reference of the document
        /// is empleadoP.
        /// </summary>
        public string empleado { get; set; }
        public decimal trm { get; set; }
        public decimal relativa { get; set; }
        public string claseID { get; set; }
        public DateTime FechaDocu { get; set; }
        public int docValidacionStateID { get; set; }
        public string monedaOrigen { get; set; }
        /// <summary>
        /// docValidacionState is a reference of type estadofludoc, while estadofludoc above is a
        /// string column of the same name; docValidacionStateID is a required int beside it.
        /// </summary>
        public estadofludoc docValidacionState { get; set; }
        public int JustificacionRechazoID { get; set; }
        public string JustificacionRechazoName { get; set; }
        public string JustificacionRechazoDescription { get; set; }
        public ICollection<itemscambio> itemscambios { get; set; } = new HashSet<itemscambio>();
        public tarete taretecree { get; set; }
        public tarica tarica { get; set; }
        public int periodoID { get; set; }
        /// <summary>
        /// balanceado is an int, not a bool, and the debit and credit totals below are strings, so
        /// comparing them needs parsing.
        /// </summary>
        public int balanceado { get; set; }
        public string logpcname { get; set; }
        public string vrtotaldebito { get; set; }
        public string vrtotalcredito { get; set; }
        public DateTime fechavcto { get; set; }
        public string detalle { get; set; }
        public string generaorigen { get; set; }
        public string id_ayu { get; set; }
        public string origennro { get; set; }
        public string origentipo { get; set; }
        public string propiedades { get; set; }
        public departamento departamento { get; set; }
        public bool? despachodirecto { get; set; }
        public string ordenpadre { get; set; }
        public DateTime fecfac { get; set; }
        public int beneficiarioID { get; set; }
        public int penefilegalID { get; set; }
        public string codigousuario { get; set; }
        public string fenvio { get; set; }
        public string usuarioenvio { get; set; }
        public string femail { get; set; }
        public string usuarioemail { get; set; }
        public bool estadomail { get; set; }
        public string idmensaje { get; set; }
        public string checkeo { get; set; }
        public string fcheckeo { get; set; }
        public string usuariocheckeo { get; set; }
        public sucursal sucursal { get; set; }
        public cuenta cuenta { get; set; }
        public string numref { get; set; }
        /// <summary>
        /// rtefte, rteiva, rteica and vrcree are strings, separate from the decimal vrretef,
        /// vrretei, vrreteic and vrretecree further down; nothing here converts one form into the
        /// other.
        /// </summary>
        public string rtefte { get; set; }
        public string rteiva { get; set; }
        public string rteica { get; set; }
        public string vrcree { get; set; }
        public string vrxivamottransp { get; set; }
        public string vrbasemotdescto { get; set; }
        public decimal vrbasemerdescto { get; set; }
        public string vrgenmotdescto { get; set; }
        public decimal vrgenmerdescto { get; set; }
        public decimal? vrreteiva { get; set; }
        public decimal? elaborado2 { get; set; }
        public decimal elaborado { get; set; }
        /// <summary>
        /// nit is a decimal here, while empresa.nit is a string, so moving a value between them
        /// needs conversion.
        /// </summary>
        public decimal nit { get; set; }
        public string vrivamottransp { get; set; }
        public decimal valorservicio { get; set; }
        public decimal valorsiigo { get; set; }
        public decimal iva { get; set; }
        public decimal? vraiu { get; set; }
        public decimal vrdctoivamot { get; set; }
        public decimal? vrivaexcluido { get; set; }
        public decimal? vrimpoconsumo { get; set; }
        public string numex { get; set; }
        public string tipofact { get; set; }
        public int madreID { get; set; }
        public string ComentariosAutomaticos { get; set; }
        public string LicConceptoNomiEmpresaCodigo { get; set; }
        public string apropedcomer { get; set; }
        public DateTime fechaestado { get; set; }
        public decimal vrsubtotal { get; set; }
        public int numimpre { get; set; }
        public string logusucreo { get; set; }
        public decimal vrretef { get; set; }
        public decimal vrretei { get; set; }
        public decimal vrreteic { get; set; }
        public decimal vrfletes { get; set; }
        public decimal vripocon { get; set; }
        public decimal vrexcento { get; set; }
        public decimal vrgravado { get; set; }
        public decimal vrdto { get; set; }
        public decimal vrretecree { get; set; }
        /// <summary>
        /// tasacambioID, tasacambiof and vrtotalextranjero are nullable, unlike the non-nullable
        /// trm and TRM, so they can state that there is no foreign-currency data.
        /// </summary>
        public int? tasacambioID { get; set; }
        public decimal? tasacambiof { get; set; }
        public decimal? vrtotalextranjero { get; set; }
        public string monedaext { get; set; }
        public int? direccionpostalcobroID { get; set; }
        public string ccostoID { get; set; }
    }

    /// <summary>Documentos auxiliares (ingresos masivos) que se consultan junto a documento por tipo y número.</summary>
    public partial class documento_aux
    {
        public int id { get; set; }
        public string tipo { get; set; }
        public string numero { get; set; }
        /// <summary>
        /// Nullable, like documento.fecha_ingmasivo, so rows that are not part of a mass entry can
        /// leave it empty.
        /// </summary>
        public DateTime? fecha_ingmasivo { get; set; }
    }

    public partial class documentoInventario
    {
        public int documentoid { get; set; }
        public int inventario { get; set; }
        public DateTime fecha { get; set; }
    }

    public partial class docuref
    {
    }

    public partial class dpto
    {
        public string codigo { get; set; }
        public string nombre { get; set; }
        public string paisID { get; set; }
    }

    public partial class empleado
    {
        public tercero tercero { get; set; }
        public string id { get; set; }
        public int asalarial { get; set; }
        public string nombre { get; set; }
        public string apellido1 { get; set; }
        public string apellido2 { get; set; }
        /// <summary>
        /// nombrecompleto is stored next to nombre, apellido1 and apellido2, and nothing here
        /// builds it from them, so the two can differ if only one side is updated.
        /// </summary>
        public string nombrecompleto { get; set; }
        public string numerodoc { get; set; }
    }

    public partial class empresa
    {
        public int id { get; set; }
        public bool forsegnom { get; set; }
        public bool fordir8 { get; set; }
        public bool fortel { get; set; }
        public bool fornacio { get; set; }
        public bool forciudad { get; set; }
        /// <summary>
        /// forclaseter is a nullable bool with three states (true, false, null), while the other
        /// for flags are plain bools that default to false.
        /// </summary>
        public bool? forclaseter { get; set; }
        /// <summary>
        /// Starts as an empty HashSet, so departments can be added to a new empresa directly.
        /// </summary>
        public ICollection<dpto> dptos { get; set; } = new HashSet<dpto>();
        public string actieconID { get; set; }
        public string ciudadID { get; set; }
        public string nit { get; set; }
        public string digver { get; set; }
        public periodos periodo { get; set; }
        public bool perjuridica { get; set; }
        public string autocreeID { get; set; }
        public bool agenret { get; set; }
        public string inveperio { get; set; }
        public string nombrec { get; set; }
        public string nombre { get; set; }
        public string nitdian { get; set; }
        public string porcerenta { get; set; }
        public string RedondeoPrecioAuto { get; set; }
        /// <summary>
        /// FactorRedondPrecio is a decimal, while the RedondeoPrecioAuto and UtilizaPreciosPOS
        /// switches are strings, not bools.
        /// </summary>
        public decimal FactorRedondPrecio { get; set; }
        public string UtilizaPreciosPOS { get; set; }
        public string cccontador { get; set; }
        public string ccreplegal { get; set; }
        public string ccrevfiscal { get; set; }
        public string contador { get; set; }
        public string direccion { get; set; }
        public string regimen { get; set; }
        public string replegal { get; set; }
        public string revfiscal { get; set; }
        public string telefono1 { get; set; }
        public string telefono2 { get; set; }
        public string telmovil { get; set; }
        public string tipopuc { get; set; }
        public string tpcontador { get; set; }
        public string tprevfiscal { get; set; }
        public ciudad ciudad { get; set; }
        public int empresapadreID { get; set; }
        public penaturaleza penaturaleza { get; set; }
    }

    public partial class enumeracion
    {
        public string tipoenum { get; set; }
        /// <summary>
        /// Each entry has both a text id (idtexto) and a numeric id (idenum), and tipoenum groups
        /// entries into sets.
        /// </summary>
        public string idtexto { get; set; }
        public int idenum { get; set; }
        public string descripcion { get; set; }
    }

    public partial class estadocontacto
    {
    }

    public partial class estadofludoc
    {
        public string Text { get; set; }
    }

    public partial class etiquetabar
    {
    }

    public partial class existencia
    {
        public string disponible { get; set; }
    }

    public partial class extractob
    {
    }

    public partial class faq
    {
    }

    public partial class favrecurrconfigprogramacion
    {
    }

    public partial class favrecurrplantilla
    {
    }

    public partial class favrecurrplantilladetalle
    {
    }

    public partial class favrecurrprogramacion
    {
    }

    public partial class fideprograma
    {
        public string nombre { get; set; }
        public string codigo { get; set; }
        public int id { get; set; }
    }

    public partial class flujocheque
    {
        public string estado { get; set; }
        public DateTime fechaestado { get; set; }
        public string observac { get; set; }
        public string numexterno { get; set; }
        public string terceroID { get; set; }
        /// <summary>
        /// causaldevID is a required int and reads 0 when no cause is assigned.
        /// </summary>
        public int causaldevID { get; set; }
    }

    public partial class flujodoc
    {
        public int documentID { get; set; }
        public DateTime fechahora { get; set; }
        public string nomestadotarea { get; set; }
        public int valor { get; set; }
        /// <summary>
        /// estado is a bool here, while documento.estado and flujocheque.estado are strings.
        /// </summary>
        public bool estado { get; set; }
        public int id { get; set; }
        public string observac { get; set; }
        public usuario usuario { get; set; }
    }

    public partial class fondoempleado
    {
        /// <summary>
        /// fhasta is nullable, so an open-ended membership has no end date, while fdesde is
        /// required; tercero and tercerofondo are two separate tercero references.
        /// </summary>
        public DateTime? fhasta { get; set; }
        public DateTime fdesde { get; set; }
        public string fondoID { get; set; }
        public string terceroID { get; set; }
        public string tipo { get; set; }
        public tercero tercero { get; set; }
        public tercero tercerofondo { get; set; }
    }

    public partial class formatodian
    {
    }

    public partial class formdiandet
    {
    }

    public partial class formula
    {
        /// <summary>
        /// Both collections start empty; conceptonomina links back to formula through its own
        /// formula reference and int formulaID, which are kept separately from this set.
        /// </summary>
        public ICollection<itformula> itformulas { get; set; } = new HashSet<itformula>();
        public int id { get; set; }
        public ICollection<conceptonomina> conceptonominas { get; set; } = new HashSet<conceptonomina>();
        public string codigo { get; set; }
        public string nombre { get; set; }
    }

    public partial class fototercero
    {
    }

    public partial class fpago
    {
        /// <summary>
        /// References another fpago, so payment methods can point at one another; a chain is held
        /// as plain object links with no checks on them.
        /// </summary>
        public fpago redondefectifpago { get; set; }
        public string filtrofaventatipodocsid { get; set; }
        public string filtrofapostipodocsid { get; set; }
        public string filtropedidoventatipodocsid { get; set; }
        public string filtrofacompratipodocsid { get; set; }
        public string filtrorbopagtipodocsid { get; set; }
        public string filtrocompegrtipodocsid { get; set; }
        public string filtronotadbcxctipodocsid { get; set; }
        public string filtronotacrcxptipodocsid { get; set; }
        /// <summary>
        /// Starts as an empty HashSet of tipodoc, and is separate from the string filtro tipodocsid
        /// columns above.
        /// </summary>
        public ICollection<tipodoc> tipodocs_fpagoexcluID { get; set; } = new HashSet<tipodoc>();
        public string codigo { get; set; }
        /// <summary>
        /// Nullable, so null (no type set) can be told apart from 0.
        /// </summary>
        public int? tipopago { get; set; }
        public string cuentaID { get; set; }
        public string detalle { get; set; }
        /// <summary>
        /// Each en flag matches one filtro...tipodocsid string above by name (enfaventa with
        /// filtrofaventatipodocsid, and so on); they are stored apart, so a filter string keeps its
        /// value while its flag is false.
        /// </summary>
        public bool enfaventa { get; set; }
        public bool enfapos { get; set; }
        public bool enpedido { get; set; }
        public bool enfacompra { get; set; }
        public bool enrbopag { get; set; }
        public bool encompegr { get; set; }
        public bool ennotadebitocxc { get; set; }
        public bool ennotacreditocxp { get; set; }
    }

    public partial class grupo
    {
        public string codigo { get; set; }
        /// <summary>
        /// JerarqIds has no initializer and is null on a new grupo, unlike grupos, which starts as
        /// an empty set; callers must assign it before calling Add.
        /// </summary>
        public List<string> JerarqIds { get; set; }
        /// <summary>
        /// grupo_grupopadre is the parent object and grupopadre is the parent's key as a string; a
        /// self-link of either kind is not blocked here.
        /// </summary>
        public grupo grupo_grupopadre { get; set; }
        public ICollection<grupo> grupos { get; set; } = new HashSet<grupo>();
        public string nombre { get; set; }
        public string grupopadre { get; set; }
        /// <summary>
        /// Returns nombre, so anything that formats a grupo as text shows its name; when nombre is
        /// null, ToString returns null.
        /// </summary>
        public override string ToString() => nombre;
    }

    public partial class grupoctas
    {
        public string nombre { get; set; }
        public string id { get; set; }
        public string clase { get; set; }
    }

    public partial class grupoctasfideprograma
    {
    }

    public partial class grupoimpto
    {
    }

    public partial class grupoimptodetalle
    {
    }

    public partial class grupoinvenfis
    {
    }

    public partial class grupopromo
    {
    }

    public partial class gruporegla
    {
        public string tipocomision { get; set; }
    }

    public partial class gruporestricvend
    {
    }

    public partial class grupoter
    {
        public string codigo { get; set; }
        public ICollection<tergrupo> tergrupos { get; set; } = new HashSet<tergrupo>();
        public string nombre { get; set; }
    }

    public partial class gsareadiagnostico
    {
    }

    public partial class gsareasintoma
    {
    }

    public partial class gscondicion
    {
    }

    public partial class gsdiagnostico
    {
    }

    public partial class gsetapareparacion
    {
    }

    public partial class gsgrupoobjetoservicio
    {
    }

    public partial class gsitpedidoservicio
    {
        public int id { get; set; }
        public gspedidoservicio gspedidoservicio { get; set; }
        /// <summary>
        /// A long, which matches the long id of gspedidoservicio, while this item's own id is an
        /// int.
        /// </summary>
        public long pedidoservicioID { get; set; }
        public string articuloID { get; set; }
        public decimal cantidad { get; set; }
        public int tipotransaccion { get; set; }
        /// <summary>
        /// Starts empty, so repair lines can be attached to a new item without a null check.
        /// </summary>
        public ICollection<gsitreparapedidoservicio> gsitreparapedidoservicios { get; set; } = new HashSet<gsitreparapedidoservicio>();
    }

    public partial class gsitreparapedidoservicio
    {
        /// <summary>
        /// An int, which matches the int id of gsitpedidoservicio; it is stored beside the
        /// gsitpedidoservicio reference and is not set from it.
        /// </summary>
        public int itpedidoservicioID { get; set; }
        public gsitpedidoservicio gsitpedidoservicio { get; set; }
    }

    public partial class gsobjetoservicio
    {
    }

    public partial class gspedidoservicio
    {
        public long id { get; set; }
        public DateTime fecha { get; set; }
        public string clienteID { get; set; }
        /// <summary>
        /// estadolocal is a string here, while documento.estadolocal is a short.
        /// </summary>
        public string estadolocal { get; set; }
        public ICollection<gsitpedidoservicio> gsitpedidoservicios { get; set; } = new HashSet<gsitpedidoservicio>();
    }

    public partial class gsrelacionobjetoservicio
    {
    }

    public partial class gsresolucion
    {
    }

    public partial class gssintoma
    {
    }

    public partial class gstareaservicio
    {
    }

    public partial class histosalario
    {
        public int id { get; set; }
        public int contratoID { get; set; }
        public DateTime fechadesde { get; set; }
        /// <summary>
        /// fechahasta is nullable, so a salary record with no end date is still open, while
        /// fechadesde is required.
        /// </summary>
        public DateTime? fechahasta { get; set; }
        public decimal salfacprest { get; set; }
        public decimal auxtrans { get; set; }
        public decimal? horas { get; set; }
        public decimal salariovariable { get; set; }
        public int empresaID { get; set; }
    }

    public partial class horaslab
    {
        public int empresaID { get; set; }
        public int contratoID { get; set; }
        /// <summary>
        /// Entry and exit are full nullable DateTime values, and canthoraslab is stored on its own;
        /// nothing here works out the hours from the two times, so they can disagree.
        /// </summary>
        public DateTime? horaentrada { get; set; }
        public DateTime? horasalida { get; set; }
        public decimal canthoraslab { get; set; }
        /// <summary>
        /// conceptonovID and histosalarioID are nullable, so a row of hours can stand without a
        /// novelty or a salary record; conceptonov is the matching reference.
        /// </summary>
        public int? conceptonovID { get; set; }
        public conceptonov conceptonov { get; set; }
        public int? histosalarioID { get; set; }
        /// <summary>
        /// A required int, the same type as conceptonov.periodonomiID, and it reads 0 until a
        /// period is assigned.
        /// </summary>
        public int periodonomiID { get; set; }
    }
}
