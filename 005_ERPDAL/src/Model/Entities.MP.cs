// Entidades del ERP: una clase por tabla de dbo, con las columnas y navegaciones que usa la capa de datos.
using System;
using System.Collections.Generic;

namespace ERP.Entities
{
    public partial class marca
    {
        /// <summary>
        /// marcapadreID and marcapadre point back to marca itself, so entries can form a chain that
        /// ends at a null marcapadre; nothing here stops an entry from naming itself as its parent.
        /// </summary>
        public string codigo { get; set; }
        public string nombre { get; set; }
        public string marcapadreID { get; set; }
        public marca marcapadre { get; set; }
    }

    public partial class meta
    {
        public int id { get; set; }
        /// <summary>
        /// Starts as an empty HashSet; each metaitem carries both metaID and a meta navigation, and
        /// adding an item to this set sets neither of them.
        /// </summary>
        public ICollection<metaitem> metaitems { get; set; } = new HashSet<metaitem>();
        public string nombre { get; set; }
        /// <summary>
        /// dimensionmeta and clasemeta are typed DimensionMeta and ClaseMeta, and each reads its
        /// default value until assigned.
        /// </summary>
        public DimensionMeta dimensionmeta { get; set; }
        public ClaseMeta clasemeta { get; set; }
    }

    public partial class metaitem
    {
        public int metaID { get; set; }
        /// <summary>
        /// fdesde and fhasta are non-nullable and default to DateTime.MinValue; vendedorID,
        /// grupoID, marcaID and articuloID are strings that may each be null.
        /// </summary>
        public DateTime fdesde { get; set; }
        public DateTime fhasta { get; set; }
        public string vendedorID { get; set; }
        public string grupoID { get; set; }
        public string marcaID { get; set; }
        public string articuloID { get; set; }
        public int id { get; set; }
        /// <summary>
        /// valormeta is a decimal defaulting to 0, so an unset target reads as zero rather than
        /// missing.
        /// </summary>
        public decimal valormeta { get; set; }
        public meta meta { get; set; }
    }

    public partial class mnt
    {
        public int id { get; set; }
    }

    public partial class modeloprecio
    {
        /// <summary>
        /// tipocostobase is an int and metodocalc a string; factorredondeo is a decimal, so a
        /// factor like 0.01 is held exactly.
        /// </summary>
        public int id { get; set; }
        public string nombre { get; set; }
        public string metodocalc { get; set; }
        public int tipocostobase { get; set; }
        public string formularedondeo { get; set; }
        public decimal factorredondeo { get; set; }
    }

    public partial class moneda
    {
        public string nombre { get; set; }
    }

    public partial class niifcuentamapxbrl
    {
    }

    public partial class niiftaxocomponente
    {
        public int id { get; set; }
        public string codigox { get; set; }
        public string nombre { get; set; }
    }

    public partial class niiftaxonomia
    {
        /// <summary>
        /// taxocomponenteID and xbrlcID are ints, the same type as the id of niiftaxocomponente and
        /// niifxbrlc; this class holds no navigation to either.
        /// </summary>
        public int taxocomponenteID { get; set; }
        public int xbrlcID { get; set; }
        public string idx { get; set; }
        public int id { get; set; }
        public string nombre { get; set; }
        public string prefijo { get; set; }
        public string tipo { get; set; }
    }

    public partial class niifxbrlc
    {
        public int id { get; set; }
        public string referencia { get; set; }
        public string codigo { get; set; }
    }

    public partial class nomicontrato
    {
        /// <summary>
        /// docnomiID is an int held beside the docnomi navigation at the end; neither updates the
        /// other.
        /// </summary>
        public int id { get; set; }
        public int docnomiID { get; set; }
        public string DynamicLinkOptionalValue { get; set; }
        public string observac { get; set; }
        public string codigo { get; set; }
        /// <summary>
        /// cargo through cuentabancaria are navigations that start as null; centrocosto and
        /// subcentrocosto are both of type ccosto.
        /// </summary>
        public cargo cargo { get; set; }
        public string cuno { get; set; }
        public string cunoap { get; set; }
        public string finalizado { get; set; }
        public tipocontrato tipoContrato { get; set; }
        public tipozona tipoZona { get; set; }
        public string formaPago { get; set; }
        public tipotercero tipoter { get; set; }
        public tercero tercerloc { get; set; }
        public ccosto centrocosto { get; set; }
        public ccosto subcentrocosto { get; set; }
        public fpago metododepago { get; set; }
        public cuenta cuentabancaria { get; set; }
        /// <summary>
        /// FecRetiro and fecfin are non-nullable DateTime and default to DateTime.MinValue when
        /// unset, while fecin and salbase are strings.
        /// </summary>
        public DateTime FecRetiro { get; set; }
        public string fecin { get; set; }
        public string salbase { get; set; }
        public DateTime fecfin { get; set; }
        /// <summary>
        /// cantiempo is a decimal, so fractional quantities fit.
        /// </summary>
        public decimal cantiempo { get; set; }
        public string nominanoperiodosdomingostrab { get; set; }
        public string nominasabado { get; set; }
        public string nominaipagvaca { get; set; }
        /// <summary>
        /// forasalary is a nullable bool with three states (true, false or null), whereas
        /// contratovigente defaults to false.
        /// </summary>
        public bool? forasalary { get; set; }
        public bool contratovigente { get; set; }
        public docnomi docnomi { get; set; }
    }

    public partial class nomina
    {
        /// <summary>
        /// periocidadnominaID is nullable and may be null, while the periocidadnomina navigation is
        /// a separate member starting as null.
        /// </summary>
        public int? periocidadnominaID { get; set; }
        public string nombre { get; set; }
        public string codigo { get; set; }
        public periocidadnomina periocidadnomina { get; set; }
    }

    public partial class nomitercofirma
    {
        /// <summary>
        /// Holds an int docnomicontratoID and a nomicontrato navigation side by side; setting one
        /// does not change the other.
        /// </summary>
        public int docnomicontratoID { get; set; }
        public nomicontrato nomicontrato { get; set; }
        public tercero tercero { get; set; }
        public int documentoID { get; set; }
    }

    public partial class novedad
    {
    }

    public partial class novepuntos
    {
        /// <summary>
        /// clienteID and puntos are strings, so puntos needs parsing before it can be summed.
        /// </summary>
        public string clienteID { get; set; }
        public DateTime fecha { get; set; }
        public int id { get; set; }
        public string puntos { get; set; }
        public string observa { get; set; }
    }

    public partial class objvenresultado
    {
        public string vendedorID { get; set; }
        public DateTime fecha { get; set; }
        public string tipomedida { get; set; }
        public int id { get; set; }
    }

    public partial class origencontacto
    {
    }

    public partial class pais
    {
        public string nombre { get; set; }
        public string codigo { get; set; }
        public int empresaID { get; set; }
    }

    public partial class paramconfig
    {
        /// <summary>
        /// Both the key and valor are strings, so a typed setting read from here has to be parsed
        /// by the caller.
        /// </summary>
        public string id { get; set; }
        public string valor { get; set; }
    }

    public partial class parammedios
    {
        public string tipo { get; set; }
        public int id { get; set; }
        /// <summary>
        /// valor is a decimal, while formatoID is a non-nullable int that reads 0 until set.
        /// </summary>
        public decimal valor { get; set; }
        public string nombreamigable { get; set; }
        public int formatoID { get; set; }
    }

    public partial class parcostodoc
    {
        public string path { get; set; }
        public string nombre { get; set; }
    }

    public partial class parprefi
    {
        public mnt mnt { get; set; }
        /// <summary>
        /// AID is an int while the two members after it are decimals and can hold fractions; mnt is
        /// a navigation starting as null.
        /// </summary>
        public int AID { get; set; }
        public decimal IVAID { get; set; }
        public decimal VALORSIIGOID { get; set; }
    }

    public partial class pda
    {
        public string nombre { get; set; }
        public string codigo { get; set; }
        public int empresaID { get; set; }
    }

    public partial class pdasaldoscxc
    {
    }

    public partial class pdasincrosaldosart
    {
    }

    public partial class pdatipodocgrupo
    {
        /// <summary>
        /// tipodocgrupo is a navigation starting as null, and pdaID is a string.
        /// </summary>
        public tipodocgrupo tipodocgrupo { get; set; }
        public string pdaID { get; set; }
    }

    public partial class pediprov
    {
    }

    public partial class pediprovdet
    {
    }

    public partial class penaturaleza
    {
        /// <summary>
        /// Each name part is a separate string that may be null; joining them with + treats a null
        /// part as an empty string.
        /// </summary>
        public int id { get; set; }
        public string nombre1 { get; set; }
        public string nombre2 { get; set; }
        public string apellido1 { get; set; }
        public string apellido2 { get; set; }
    }

    public partial class periocidadesnomina
    {
    }

    public partial class periocidadnomina
    {
        public string tipo { get; set; }
        public int codigo { get; set; }
        public string nombre { get; set; }
        /// <summary>
        /// dias is an int while diaspagar is a string, so the two cannot be compared without a
        /// parse.
        /// </summary>
        public int dias { get; set; }
        public string diaspagar { get; set; }
        public DateTime fechainicio { get; set; }
    }

    public partial class periodonomi
    {
        public int id { get; set; }
        public periocidadnomina periocidadnomina { get; set; }
        public int periocidadnominaID { get; set; }
        /// <summary>
        /// fechainicio and fechafin are non-nullable; nothing here requires fechainicio to come
        /// before fechafin, and numeroperiodo and diasapagar are strings.
        /// </summary>
        public DateTime fechainicio { get; set; }
        public DateTime fechafin { get; set; }
        public string tipo { get; set; }
        public string numeroperiodo { get; set; }
        public string diasapagar { get; set; }
    }

    public partial class periodos
    {
        /// <summary>
        /// ano, mes, fecha and periodo each hold part of the period independently; nothing in this
        /// class keeps them consistent, so an int mes of 13 is accepted.
        /// </summary>
        public int ano { get; set; }
        public int mes { get; set; }
        /// <summary>
        /// escierre and cerrado are separate flags, both defaulting to false.
        /// </summary>
        public bool escierre { get; set; }
        public int empresaID { get; set; }
        public DateTime fecha { get; set; }
        public bool cerrado { get; set; }
        public string periodo { get; set; }
        public int id { get; set; }
    }

    public partial class permiso
    {
        public string operacionID { get; set; }
        public int usuarioID { get; set; }
        public string datos { get; set; }
        /// <summary>
        /// crear, editar and eliminar all start false on a new instance until set.
        /// </summary>
        public bool crear { get; set; }
        public bool editar { get; set; }
        public bool eliminar { get; set; }
    }

    public partial class permisoapp
    {
    }

    public partial class planfideliza
    {
    }

    public partial class planientrega
    {
        public string numexterno { get; set; }
    }

    public partial class planientregadt
    {
    }

    public partial class precio
    {
        public listprecio listprecio { get; set; }
        /// <summary>
        /// presentacionID may be null, while articuloID and listprecioID are strings held beside
        /// the listprecio and articulo navigations.
        /// </summary>
        public int? presentacionID { get; set; }
        public string articuloID { get; set; }
        public string listprecioID { get; set; }
        public int id { get; set; }
        /// <summary>
        /// fcreo and fupdate are strings rather than DateTime, so date comparisons on them need a
        /// parse.
        /// </summary>
        public string fcreo { get; set; }
        public string fupdate { get; set; }
        public string putilidadauto { get; set; }
        public string putilidadauto2 { get; set; }
        public bool espos { get; set; }
        /// <summary>
        /// valor and valormiva are separate decimals; nothing here derives one from the other.
        /// </summary>
        public decimal valor { get; set; }
        public decimal valormiva { get; set; }
        public bool restric { get; set; }
        public articulo articulo { get; set; }
    }

    public partial class presentacion
    {
        public int id { get; set; }
        /// <summary>
        /// factor is an int, so only whole multiples like 12 fit and 1.5 cannot be stored.
        /// </summary>
        public int factor { get; set; }
        public string nombrepres { get; set; }
        public string articuloID { get; set; }
        public bool esembalaje { get; set; }
    }

    public partial class presentacionpredef
    {
    }

    public partial class presupuesto
    {
    }

    public partial class presupuestom
    {
    }

    public partial class procenegocio
    {
        public string nombre { get; set; }
        public int id { get; set; }
        public string codigo { get; set; }
    }

    public partial class proceso
    {
        /// <summary>
        /// estado is a plain int and idpadre a string, unlike the int id; versionfila, parametros
        /// and resultado are strings.
        /// </summary>
        public int estado { get; set; }
        public int empresaID { get; set; }
        public DateTime fechahora { get; set; }
        public string idpadre { get; set; }
        public int id { get; set; }
        public string versionfila { get; set; }
        public string parametros { get; set; }
        public string resultado { get; set; }
    }

    public partial class producto
    {
    }

    public partial class promocion
    {
        public int id { get; set; }
        public string nombre { get; set; }
        public bool inactivo { get; set; }
        public DateTime fechaini { get; set; }
        public DateTime fechafin { get; set; }
        /// <summary>
        /// fechaini and fechafin are non-nullable, while horaini and horafin are nullable TimeSpan,
        /// so the time bounds can be left null.
        /// </summary>
        public TimeSpan? horaini { get; set; }
        public TimeSpan? horafin { get; set; }
    }

    public partial class prospecto
    {
    }

    public partial class provart
    {
        public bool activo { get; set; }
        public int id { get; set; }
        public string articuloID { get; set; }
        public string proveedorID { get; set; }
        public DateTime fechadesde { get; set; }
        public DateTime fechahasta { get; set; }
        /// <summary>
        /// vrcosto is nullable, so an unset cost reads null rather than 0.
        /// </summary>
        public decimal? vrcosto { get; set; }
        public string refprovee { get; set; }
        public int empresaID { get; set; }
        public bool despachodirecto { get; set; }
        /// <summary>
        /// Starts as an empty HashSet; provartdetalle carries an int provartID rather than a
        /// navigation back to this class.
        /// </summary>
        public ICollection<provartdetalle> provartdetalles { get; set; } = new HashSet<provartdetalle>();
        public articulo articulo { get; set; }
    }

    public partial class provartdetalle
    {
        public int id { get; set; }
        public int provartID { get; set; }
    }

    public partial class proyeccionvacacion
    {
    }

    public partial class proyecto
    {
        public string nombre { get; set; }
        public string codigo { get; set; }
        public int id { get; set; }
        /// <summary>
        /// areadatosID and empresaID are non-nullable ints, so an unset value reads 0.
        /// </summary>
        public int areadatosID { get; set; }
        public int empresaID { get; set; }
    }
}
