// Tablas y datos de sesión del contexto, y tipos auxiliares de las consultas.
using System;
using System.Collections.Generic;
using Microsoft.EntityFrameworkCore;

namespace ERP.DAL.Core
{
    using ERP.Entities;

    public partial class AppDataAccessInfo
    {
        /// <summary>
        /// AppDataAccessInfo holds the current user's numeric ID and role ID and is reached from
        /// the context through ERPContext.AppDataAccessInfo.
        /// </summary>
        public int CurrentUserID { get; set; }
        public int CurrentUserRoleID { get; set; }
    }

    public partial class ERPContext
    {
        /// <summary>
        /// Each DbSet&lt;T&gt; property exposes one entity type for LINQ queries and for Add,
        /// Update and Remove, and EF Core writes tracked changes to the database only when
        /// SaveChanges is called on this context.
        /// </summary>
        public DbSet<tergrupo> tergrupo { get; set; }
        public DbSet<grupoter> grupoter { get; set; }
        public DbSet<tervend> tervend { get; set; }
        public DbSet<tercero> tercero { get; set; }
        public DbSet<tipodoc> tipodoc { get; set; }
        /// <summary>
        /// This list has no initializer in this declaration; its elements are ints, the same type
        /// as tipodoc.areadatosID, so a tipodoc can be checked against it with Contains.
        /// </summary>
        public List<int> AllowedDataAreasForCurrentUser { get; set; }
        /// <summary>
        /// CurrentUserIsAdministrator and CurrentUserIsDbOwner are separate flags, so both, either
        /// or neither can be true.
        /// </summary>
        public bool CurrentUserIsAdministrator { get; set; }
        public bool CurrentUserIsDbOwner { get; set; }
        /// <summary>
        /// CurrentUser is a string, while CurrentUserId is an int, and nothing in these
        /// declarations keeps the two in step.
        /// </summary>
        public string CurrentUser { get; set; }
        /// <summary>
        /// CurrentTransactionEnterpriseID and PrimaryEnterpriseID are separate ints, so they can
        /// hold different enterprises; the empresaID fields of revelacion, rptdef, tipodoc and
        /// seguimientoruta are ints of the same type.
        /// </summary>
        public int CurrentTransactionEnterpriseID { get; set; }
        public DbSet<documento> documento { get; set; }
        public DbSet<inforiesgo> inforiesgo { get; set; }
        public DbSet<zona> zona { get; set; }
        public DbSet<reteresultado> reteresultado { get; set; }
        public DbSet<contrato> contrato { get; set; }
        public DbSet<periodonomi> periodonomi { get; set; }
        public DbSet<horaslab> horaslab { get; set; }
        public DbSet<fondoempleado> fondoempleado { get; set; }
        public DbSet<tagdef> tagdef { get; set; }
        public DbSet<retededucmensual> retededucmensual { get; set; }
        public DbSet<procenegocio> procenegocio { get; set; }
        public DbSet<imptoimpuesto> imptoimpuesto { get; set; }
        public DbSet<niiftaxonomia> niiftaxonomia { get; set; }
        public DbSet<niiftaxocomponente> niiftaxocomponente { get; set; }
        public DbSet<niifxbrlc> niifxbrlc { get; set; }
        public DbSet<arttipoatributo> arttipoatributo { get; set; }
        public DbSet<nomina> nomina { get; set; }
        public DbSet<dianolaboral> dianolaboral { get; set; }
        public DbSet<pdatipodocgrupo> pdatipodocgrupo { get; set; }
        public DbSet<pda> pda { get; set; }
        public DbSet<flujodoc> flujodoc { get; set; }
        public DbSet<tmpfacturas> tmpfacturas { get; set; }
        public DbSet<atfubicacionactivo> atfubicacionactivo { get; set; }
        public DbSet<conceptonomina> conceptonomina { get; set; }
        public DbSet<conceptofijo> conceptofijo { get; set; }
        public DbSet<ctasconceptonomi> ctasconceptonomi { get; set; }
        public DbSet<retepoliticaaplica> retepoliticaaplica { get; set; }
        public DbSet<empleado> empleado { get; set; }
        public DbSet<limite> limite { get; set; }
        public DbSet<docnomicontrato> docnomicontrato { get; set; }
        public DbSet<segincidencia> segincidencia { get; set; }
        public DbSet<usuario> usuario { get; set; }
        public DbSet<atflibrodepreciaactivo> atflibrodepreciaactivo { get; set; }
        public DbSet<atfactivo> atfactivo { get; set; }
        public DbSet<atflibrodeprecia> atflibrodeprecia { get; set; }
        public DbSet<linea> linea { get; set; }
        public DbSet<artopcionesvalortipoatributo> artopcionesvalortipoatributo { get; set; }
        public DbSet<artvalor> artvalor { get; set; }
        public DbSet<artvalortexto> artvalortexto { get; set; }
        public DbSet<fideprograma> fideprograma { get; set; }
        public DbSet<cheque> cheque { get; set; }
        public DbSet<tariva> tariva { get; set; }
        public DbSet<listprecio> listprecio { get; set; }
        public DbSet<permiso> permiso { get; set; }
        /// <summary>
        /// CurrentUserId and CurrentUserRoleId differ from AppDataAccessInfo.CurrentUserID and
        /// CurrentUserRoleID only by letter case; they are separate properties on different
        /// objects, so setting one pair does not set the other.
        /// </summary>
        public int CurrentUserId { get; set; }
        public int CurrentUserRoleId { get; set; }
        public DbSet<pais> pais { get; set; }
        public DbSet<revelacion> revelacion { get; set; }
        /// <summary>
        /// IsLocalPOS is a plain auto-property, so it holds whatever a caller assigns, and this
        /// declaration adds no logic to it.
        /// </summary>
        public bool IsLocalPOS { get; set; }
        public DbSet<periodos> periodos { get; set; }
        public DbSet<rutavenprogramacion> rutavenprogramacion { get; set; }
        public DbSet<rutavendet> rutavendet { get; set; }
        public DbSet<articulobase> articulobase { get; set; }
        public DbSet<articulo> articulo { get; set; }
        public DbSet<artvaloratributoarticulomaestro> artvaloratributoarticulomaestro { get; set; }
        public DbSet<atfperfilcontab> atfperfilcontab { get; set; }
        public DbSet<licversionaplicacion> licversionaplicacion { get; set; }
        public DbSet<enumeracion> enumeracion { get; set; }
        public DbSet<itinvent> itinvent { get; set; }
        public DbSet<objvenresultado> objvenresultado { get; set; }
        public DbSet<modeloprecio> modeloprecio { get; set; }
        public DbSet<artatributo> artatributo { get; set; }
        public DbSet<regla> regla { get; set; }
        public DbSet<gruporegla> gruporegla { get; set; }
        public DbSet<fpago> fpago { get; set; }
        public DbSet<ctas> ctas { get; set; }
        public DbSet<areadatos> areadatos { get; set; }
        /// <summary>
        /// This property holds a reference to an AppDataAccessInfo instance and has no initializer
        /// in this declaration, so its CurrentUserID is reached only through whatever object was
        /// assigned here.
        /// </summary>
        public AppDataAccessInfo AppDataAccessInfo { get; set; }
        public DbSet<presentacion> presentacion { get; set; }
        public DbSet<conceptosporausentismo> conceptosporausentismo { get; set; }
        public DbSet<provart> provart { get; set; }
        public DbSet<conceptoretecod> conceptoretecod { get; set; }
        public DbSet<itordcomprarelaitpedido> itordcomprarelaitpedido { get; set; }
        public DbSet<tarete> tarete { get; set; }
        public DbSet<tarica> tarica { get; set; }
        public DbSet<empresa> empresa { get; set; }
        public DbSet<periocidadnomina> periocidadnomina { get; set; }
        public DbSet<planientrega> planientrega { get; set; }
        public DbSet<rptdef> rptdef { get; set; }
        public DbSet<paramconfig> paramconfig { get; set; }
        public DbSet<resulcomi> resulcomi { get; set; }
        /// <summary>
        /// ServerDateTime is nullable, so it can hold no value; reading ServerDateTime.Value while
        /// it is null throws InvalidOperationException.
        /// </summary>
        public DateTime? ServerDateTime { get; set; }
        public DbSet<meta> meta { get; set; }
        public DbSet<retecodigo> retecodigo { get; set; }
        public DbSet<bodega> bodega { get; set; }
        public DbSet<codbar> codbar { get; set; }
        public DbSet<itart> itart { get; set; }
        public DbSet<articuloarttag> articuloarttag { get; set; }
        public DbSet<precio> precio { get; set; }
        /// <summary>
        /// ModelForAX and ModelForLocalPOS are independent bools, separate from IsLocalPOS, so each
        /// can be set on its own.
        /// </summary>
        public bool ModelForAX { get; set; }
        public bool ModelForLocalPOS { get; set; }
        public DbSet<proceso> proceso { get; set; }
        public DbSet<atfitfactorconsumo> atfitfactorconsumo { get; set; }
        public DbSet<atffactorconsumo> atffactorconsumo { get; set; }
        public DbSet<itformula> itformula { get; set; }
        public DbSet<formula> formula { get; set; }
        public DbSet<grupo> grupo { get; set; }
        public DbSet<tasacambiopar> tasacambiopar { get; set; }
        public DbSet<coddiancatalogonombrevalor> coddiancatalogonombrevalor { get; set; }
        public DbSet<gsitpedidoservicio> gsitpedidoservicio { get; set; }
        public DbSet<gsitreparapedidoservicio> gsitreparapedidoservicio { get; set; }
        public DbSet<proyecto> proyecto { get; set; }
        public DbSet<tipodocgrupo> tipodocgrupo { get; set; }
        public DbSet<condipago> condipago { get; set; }
        public DbSet<parammedios> parammedios { get; set; }
        /// <summary>
        /// PrimaryEnterpriseID is separate from CurrentTransactionEnterpriseID, so changing one
        /// leaves the other as it was.
        /// </summary>
        public int PrimaryEnterpriseID { get; set; }
        public DbSet<cuenta> cuenta { get; set; }
        public DbSet<itcontab> itcontab { get; set; }
        public DbSet<logtransac> logtransac { get; set; }
        public DbSet<copropiedad> copropiedad { get; set; }
        public DbSet<atfgrupoactivo> atfgrupoactivo { get; set; }
        public DbSet<coddian> coddian { get; set; }
        public DbSet<arttipocaducidad> arttipocaducidad { get; set; }
        public DbSet<contratocop> contratocop { get; set; }
        public DbSet<clasifidoc> clasifidoc { get; set; }
        public DbSet<arttag> arttag { get; set; }
        public DbSet<solicitudaprobacionoperacion> solicitudaprobacionoperacion { get; set; }
        public DbSet<grupoctas> grupoctas { get; set; }
        public DbSet<marca> marca { get; set; }
        public DbSet<uvt> uvt { get; set; }
        public DbSet<metaitem> metaitem { get; set; }
        public DbSet<vendedor> vendedor { get; set; }
        /// <summary>
        /// articuloGruposRow and articuloMarcasRow are exposed as DbSets like the table classes, so
        /// they are queried the same way.
        /// </summary>
        public DbSet<articuloGruposRow> articuloGruposRow { get; set; }
        public DbSet<articuloMarcasRow> articuloMarcasRow { get; set; }
        public DbSet<seguimientoruta> seguimientoruta { get; set; }
        public DbSet<rutaven> rutaven { get; set; }
        public DbSet<novepuntos> novepuntos { get; set; }
        public DbSet<actiecon> actiecon { get; set; }
        public DbSet<ciudad> ciudad { get; set; }
        public DbSet<logoempresa> logoempresa { get; set; }
        public DbSet<itprestacionsocial> itprestacionsocial { get; set; }
        public DbSet<itcomprobante> itcomprobante { get; set; }
        public DbSet<rl_localizacion_centrocosto> rl_localizacion_centrocosto { get; set; }
        public DbSet<itDocPedido> itDocPedido { get; set; }
        public DbSet<cliente> cliente { get; set; }
        public DbSet<parprefi> parprefi { get; set; }
        public DbSet<itdocumento> itdocumento { get; set; }
        public DbSet<cuentaterc> cuentaterc { get; set; }
        public DbSet<documentoInventario> documentoInventario { get; set; }
        public DbSet<itfpago> itfpago { get; set; }
        public DbSet<itemscambio> itemscambio { get; set; }
        public DbSet<itestadofe> itestadofe { get; set; }
        public DbSet<ittran> ittran { get; set; }
        public DbSet<nomicontrato> nomicontrato { get; set; }
        public DbSet<apliincorpora> apliincorpora { get; set; }
        public DbSet<aplicacionanticipo> aplicacionanticipo { get; set; }
        public DbSet<attachareachild> attachareachild { get; set; }
        public DbSet<attachdocument> attachdocument { get; set; }
        public DbSet<attachdependencia> attachdependencia { get; set; }
        public DbSet<itimpuesto> itimpuesto { get; set; }
        public DbSet<centrored> centrored { get; set; }
        public DbSet<nomitercofirma> nomitercofirma { get; set; }
        public DbSet<tipozona> tipozona { get; set; }
        public DbSet<histosalario> histosalario { get; set; }
        public DbSet<promocion> promocion { get; set; }
        public DbSet<inventdim> inventdim { get; set; }
        public DbSet<gspedidoservicio> gspedidoservicio { get; set; }
        public DbSet<artvariantecombinacion> artvariantecombinacion { get; set; }
    }
}

namespace ERP.Entities
{
    public partial class ArticuloFKField
    {
        /// <summary>
        /// ArticuloFKField carries only an articuloID string, the same type as reglaart.articuloID.
        /// </summary>
        public string articuloID { get; set; }
    }

    public partial class City
    {
        /// <summary>
        /// City uses PascalCase properties, unlike the lowercase entity classes, and links through
        /// DptoID and Dpto to a StateRegion, which in turn carries PaisID.
        /// </summary>
        public string Codigo { get; set; }
        public string DptoID { get; set; }
        public StateRegion Dpto { get; set; }
        public int Id { get; set; }
        public bool Inactiva { get; set; }
        public string Nombre { get; set; }
    }

    public partial class DetalleDocumentoPeriocidad
    {
        /// <summary>
        /// PeriocidadDocumentoID and PeriocidadContratoID are separate ints, as are
        /// NompernDocumento and NompernContrato, so one row can hold two different values side by
        /// side.
        /// </summary>
        public int DocumentID { get; set; }
        public int PeriodonomiDocID { get; set; }
        public int PeriocidadDocumentoID { get; set; }
        public string NompernDocumento { get; set; }
        /// <summary>
        /// Both period dates and FechaDoc are non-nullable, so every row carries three concrete
        /// dates.
        /// </summary>
        public DateTime FechainiPeriodoNomiDoc { get; set; }
        public DateTime FechafinPeriodoNomiDoc { get; set; }
        public int PeriocidadContratoID { get; set; }
        public string NompernContrato { get; set; }
        public DateTime FechaDoc { get; set; }
        public string Tipo { get; set; }
        public string Numero { get; set; }
    }

    public partial class DocumentFKAndFields
    {
        public int DocumentoID { get; set; }
        public string Clasedoc { get; set; }
        public string Tipo { get; set; }
        public string Numero { get; set; }
        public DateTime Fecha { get; set; }
        /// <summary>
        /// ValorContable, ValorInventario and ValorItart are separate decimals for one document,
        /// and no difference between them is computed in this class.
        /// </summary>
        public decimal ValorContable { get; set; }
        public decimal ValorInventario { get; set; }
        public decimal ValorItart { get; set; }
        public bool Inventariado { get; set; }
        public bool Anulado { get; set; }
        public bool Imputado { get; set; }
        /// <summary>
        /// EstadoProceso is an int, while the EstadoProcesoSistema enum has short values 0 to 3, so
        /// comparing the two needs an explicit cast, for example (EstadoProcesoSistema)2 is
        /// Terminado.
        /// </summary>
        public int EstadoProceso { get; set; }
        /// <summary>
        /// ReContabilizar, ReInventariar, PeriodoCerrado and Seleccionado are independent bools, so
        /// any combination can occur on one row.
        /// </summary>
        public bool ReContabilizar { get; set; }
        public bool ReInventariar { get; set; }
        public bool PeriodoCerrado { get; set; }
        public bool Seleccionado { get; set; }
    }

    public partial class DocumentFKField
    {
        /// <summary>
        /// DocumentFKField carries only an int documentID, the same type as
        /// reteresultado.documentID.
        /// </summary>
        public int documentID { get; set; }
    }

    public partial class DocumentosConIncongruencia
    {
    }

    public partial class ItImpuestoResutl
    {
        /// <summary>
        /// cuentaimpuestoID and cuentapagarid are int keys, and valorbase, factor and descuento are
        /// decimals; no amount is computed from them in this class.
        /// </summary>
        public int cuentaimpuestoID { get; set; }
        public int cuentapagarid { get; set; }
        public decimal descuento { get; set; }
        public decimal factor { get; set; }
        public int ID { get; set; }
        public int documentoID { get; set; }
        public int itemID { get; set; }
        public decimal valorbase { get; set; }
    }

    public partial class ResultadoConsultaDocsPeriocidadDifContrato
    {
        /// <summary>
        /// The three counts are independent ints, and nothing in this class ties them to the number
        /// of entries in DocumentosConIncongruencias.
        /// </summary>
        public int DocumentosTotales { get; set; }
        public int DocumentosPeriocidad { get; set; }
        public int DocumentosPeridocidadDiferente { get; set; }
        /// <summary>
        /// The target-typed new() creates an empty list, so a fresh result has zero entries rather
        /// than null and can be added to at once.
        /// </summary>
        public List<ERP.Entities.Results.BillingElectronic.DocumentosIncongruentesNomiResult> DocumentosConIncongruencias { get; set; } = new();
    }

    public partial class StateRegion
    {
        /// <summary>
        /// PaisID is a string, the same type as City.DptoID, so these region and country keys are
        /// held as text.
        /// </summary>
        public string Codigo { get; set; }
        public string Nombre { get; set; }
        public string PaisID { get; set; }
    }
}
