// Entidades del ERP: una clase por tabla de dbo, con las columnas y navegaciones que usa la capa de datos.
using System;
using System.Collections.Generic;

namespace ERP.Entities
{
    public partial class tagdef
    {
        /// <summary>
        /// principal is a nullable bool, so a tag can be true, false or unset.
        /// </summary>
        public bool? principal { get; set; }
        public string nombre { get; set; }
        public int id { get; set; }
        /// <summary>
        /// fupdate is a string, not a DateTime, so comparing or sorting it works on text, not on
        /// points in time; tervend.fupdate has the same type.
        /// </summary>
        public string fupdate { get; set; }
    }

    public partial class tarbomb
    {
    }

    public partial class tarete
    {
        /// <summary>
        /// claseimpuesto and tiporetencion are nullable ints, so a rate row can leave either code
        /// unset while activo, porcentaje and baseminima always hold a value.
        /// </summary>
        public int? claseimpuesto { get; set; }
        public int? tiporetencion { get; set; }
        public bool activo { get; set; }
        public string nombre { get; set; }
        public string codigo { get; set; }
        public string cuentaID { get; set; }
        /// <summary>
        /// porcentaje and baseminima are decimals, so values such as 0.11 are kept exactly in base
        /// ten.
        /// </summary>
        public decimal porcentaje { get; set; }
        public decimal baseminima { get; set; }
    }

    public partial class tarica
    {
        /// <summary>
        /// tiporetencion is nullable here as in tarete, while activo is a required bool.
        /// </summary>
        public int? tiporetencion { get; set; }
        public bool activo { get; set; }
        public string ctareticaID { get; set; }
        public tarbomb tarbomb { get; set; }
    }

    public partial class tariva
    {
        /// <summary>
        /// Purchase and sales accounts are kept in two separate string fields, so one rate can post
        /// to different accounts on each side.
        /// </summary>
        public string ctaivacompraID { get; set; }
        public string ctaivaventaID { get; set; }
        public string nombre { get; set; }
        public string codigo { get; set; }
        public bool activo { get; set; }
        /// <summary>
        /// piva is a string, unlike tarete.porcentaje, which is a decimal, so it has to be parsed
        /// before any arithmetic.
        /// </summary>
        public string piva { get; set; }
    }

    public partial class tarjeta
    {
    }

    public partial class tarjetabonocliente
    {
    }

    public partial class tarjetapuntocliente
    {
    }

    public partial class tasacambiopar
    {
        public string monedaext { get; set; }
        public string monedaloc { get; set; }
        /// <summary>
        /// factor is a single decimal for each pair of currency codes held as the strings monedaext
        /// and monedaloc.
        /// </summary>
        public decimal factor { get; set; }
    }

    public partial class tercero
    {
        /// <summary>
        /// The key id is a string, matching the string terceroID, clienteID and vendedorID fields
        /// of the other classes.
        /// </summary>
        public string id { get; set; }
        /// <summary>
        /// esempresa, escliente, essucursal, esvendedor, esproveedor and esempleado are independent
        /// bools, so one tercero can, for example, have escliente and esproveedor both true.
        /// </summary>
        public bool esempresa { get; set; }
        public string claseid { get; set; }
        public string nombre { get; set; }
        public string direccion { get; set; }
        public string ciudadID { get; set; }
        public bool escliente { get; set; }
        public bool perjuridic { get; set; }
        public bool essucursal { get; set; }
        public string telefono { get; set; }
        public string nacio { get; set; }
        public bool esvendedor { get; set; }
        public string ctabancaria { get; set; }
        public string tipoctabanco { get; set; }
        public string bancofID { get; set; }
        public string nombrecompleto { get; set; }
        public string email { get; set; }
        /// <summary>
        /// ciudad and ciudad1 are two navigations of type ciudad, while ciudadID is the only city
        /// ID field in this class.
        /// </summary>
        public ciudad ciudad { get; set; }
        public bool esproveedor { get; set; }
        public bool esempleado { get; set; }
        public cliente cliente { get; set; }
        public string codigo { get; set; }
        public string nombrec { get; set; }
        /// <summary>
        /// condipago_condipagoID and proveecondipago are both navigations to condipago, so a
        /// tercero can point to two different payment-condition rows.
        /// </summary>
        public condipago condipago_condipagoID { get; set; }
        public string idpadre { get; set; }
        public condipago proveecondipago { get; set; }
        /// <summary>
        /// tergrupos starts as an empty HashSet, so a new tercero can be iterated or added to
        /// without a null check, and adding an element the set already holds by its equality is
        /// ignored.
        /// </summary>
        public ICollection<tergrupo> tergrupos { get; set; } = new HashSet<tergrupo>();
        public bool inactivo { get; set; }
        public string autoxcorreo { get; set; }
        public string enviofemail { get; set; }
        public string codigoter { get; set; }
        public string nombrecomercial { get; set; }
        public string tel1 { get; set; }
        public string tel2 { get; set; }
        public string celular { get; set; }
        /// <summary>
        /// tipoid is a navigation to the tipoid class, while numid holds the number itself as text.
        /// </summary>
        public tipoid tipoid { get; set; }
        public string numid { get; set; }
        public string FelActEconomica { get; set; }
        public string nitNombre { get; set; }
        public string apellido1 { get; set; }
        public ciudad ciudad1 { get; set; }
        /// <summary>
        /// repvend has type tercero, so one row can refer to another row of the same class, and
        /// chains are followed one step at a time.
        /// </summary>
        public tercero repvend { get; set; }
        public string subtipotercero { get; set; }
        public int centroredesid { get; set; }
        public string digitoverif { get; set; }
        /// <summary>
        /// porcprecioventa is a decimal, so fractional percentages keep exact base-ten precision.
        /// </summary>
        public decimal porcprecioventa { get; set; }
        public string geocoordenadas { get; set; }
        /// <summary>
        /// nombre1, nombre2, apellido1 and apellido2 are stored apart from nombre, nombrecompleto,
        /// nombrec, nitNombre, razonSocial and nombrecomercial, and nothing in this class builds
        /// one of them from the others.
        /// </summary>
        public string nombre1 { get; set; }
        public string nombre2 { get; set; }
        public string apellido2 { get; set; }
        public string razonSocial { get; set; }
    }

    public partial class tercerobase
    {
    }

    public partial class tercob
    {
    }

    public partial class terdircontactrela
    {
    }

    public partial class tergrupo
    {
        public string grupoterID { get; set; }
        public string terceroID { get; set; }
        /// <summary>
        /// predet is a bool here, while tervend.predet is a string.
        /// </summary>
        public bool predet { get; set; }
        public int id { get; set; }
        public string secundario { get; set; }
    }

    public partial class tervend
    {
        public string vendedorID { get; set; }
        public string clienteID { get; set; }
        /// <summary>
        /// predet is a string here, unlike the bool tergrupo.predet, so the two are not tested the
        /// same way.
        /// </summary>
        public string predet { get; set; }
        public string fupdate { get; set; }
        public int id { get; set; }
        public string terceroext { get; set; }
    }

    public partial class tiempolaboral_personalizado
    {
    }

    public partial class tipocontrato
    {
        public string codigo { get; set; }
    }

    public partial class tipodoc
    {
        public string tipodocgrupoID { get; set; }
        public string codigo { get; set; }
        public bool inactivo { get; set; }
        public string clasedoc { get; set; }
        /// <summary>
        /// subtipodoc (string) and Subtipodoc (int) differ only in letter case; C# treats them as
        /// two properties of different types, so callers must pick the right one by case.
        /// </summary>
        public string subtipodoc { get; set; }
        public int areadatosID { get; set; }
        public string usucrea { get; set; }
        public string usumodi { get; set; }
        public string usuimpre { get; set; }
        public int empresaID { get; set; }
        public string nombre { get; set; }
        public bool consecman { get; set; }
        /// <summary>
        /// consec is a decimal, not an int, so it can hold values above the int limit of
        /// 2,147,483,647.
        /// </summary>
        public decimal consec { get; set; }
        public bool forfpago { get; set; }
        /// <summary>
        /// forfpago is a flag stored apart from the fpago navigation, so either one can be set
        /// without the other.
        /// </summary>
        public fpago fpago { get; set; }
        public int nivel { get; set; }
        public bool eselectronica { get; set; }
        public int prioridadsort { get; set; }
        public bool notaentregaVenta { get; set; }
        public int id { get; set; }
        public string nominaelectronica { get; set; }
        public int foringresogastopropio { get; set; }
        public int Subtipodoc { get; set; }
        public string claseref { get; set; }
    }

    public partial class tipodocgrupo
    {
        /// <summary>
        /// tipodocs starts as an empty HashSet, so a new group can be iterated or filled without a
        /// null check.
        /// </summary>
        public ICollection<tipodoc> tipodocs { get; set; } = new HashSet<tipodoc>();
        public string nombre { get; set; }
        public string codigo { get; set; }
    }

    public partial class tipoid
    {
        public string nombre { get; set; }
        public string codigo { get; set; }
    }

    public partial class tipotercero
    {
        public string codigo { get; set; }
    }

    public partial class tipovehiculo
    {
    }

    public partial class tipozona
    {
        public string codigo { get; set; }
        /// <summary>
        /// alterno1 and alterno2 are non-nullable ints, so every zone type carries both values.
        /// </summary>
        public int alterno1 { get; set; }
        public int alterno2 { get; set; }
    }

    public partial class tmpartsustituto
    {
    }

    public partial class tmpcartera
    {
    }

    public partial class tmpcodbar
    {
    }

    public partial class tmpfacturas
    {
        public string archivo { get; set; }
        public string hoja { get; set; }
    }

    public partial class tmpinventario
    {
    }

    public partial class tmprecio
    {
    }

    public partial class tmptercero
    {
    }

    public partial class turnocaja
    {
        /// <summary>
        /// The key is a Guid rather than an int, and fechacierre is nullable, so a shift can be
        /// stored with no closing date.
        /// </summary>
        public Guid id { get; set; }
        public DateTime? fechacierre { get; set; }
    }

    public partial class unidadorganizativa
    {
    }

    public partial class usuario
    {
        public int id { get; set; }
        public bool inactivo { get; set; }
        public string tipo { get; set; }
        public string nombrecorto { get; set; }
        public string nombre { get; set; }
    }

    public partial class usuariopos
    {
    }

    public partial class uvt
    {
        public int año { get; set; }
        /// <summary>
        /// valor is an int, so only whole amounts can be stored; a value such as 10.5 cannot be
        /// held.
        /// </summary>
        public int valor { get; set; }
    }

    public partial class varformula
    {
    }

    public partial class vehiculo
    {
        public string nombre { get; set; }
    }

    public partial class vendedor
    {
        public string nombrecompleto { get; set; }
        /// <summary>
        /// repvend is a tercero navigation, while vendedorID, nombreVendedor and nombrecompleto are
        /// plain strings kept beside it.
        /// </summary>
        public tercero repvend { get; set; }
        public string vendedorID { get; set; }
        public string nombreVendedor { get; set; }
    }

    public partial class ventasDw
    {
    }

    public partial class versionsincro
    {
    }

    public partial class zona
    {
        /// <summary>
        /// ccostoID is a string cost-center key, the same type as
        /// rl_localizacion_centrocosto.centrocostoID.
        /// </summary>
        public string ccostoID { get; set; }
        public string nombre { get; set; }
        public string codigo { get; set; }
    }
}
