// Entidades del ERP: una clase por tabla de dbo, con las columnas y navegaciones que usa la capa de datos.
using System;
using System.Collections.Generic;

namespace ERP.Entities
{
    using ERP.Constants;

    public partial class imagenarticulo
    {
    }

    public partial class imptoimpuesto
    {
        /// <summary>
        /// Key of the tax row; as a non-nullable int it reads 0 on a new instance until assigned,
        /// while codigo and nombre start as null.
        /// </summary>
        public int id { get; set; }
        public string codigo { get; set; }
        public string nombre { get; set; }
    }

    public partial class imptovalorimpuesto
    {
    }

    public partial class incidencia
    {
        /// <summary>
        /// Every int and DateTime member here is non-nullable, so a new incidencia has id,
        /// clienteID and logusucreoID at 0 and logfechacreo at DateTime.MinValue until they are
        /// set; the nullable contactoID, responsableID, logusumodificoID and logfechamodi start as
        /// null and may stay that way.
        /// </summary>
        public int id { get; set; }
        public string titulo { get; set; }
        public string descripcion { get; set; }
        /// <summary>
        /// estado, categoria, prioridad and urgencia are free strings; nothing in this class limits
        /// them to a fixed set of values.
        /// </summary>
        public string estado { get; set; }
        public string resolucion { get; set; }
        public string solucion { get; set; }
        public string categoria { get; set; }
        public string prioridad { get; set; }
        public string urgencia { get; set; }
        public int clienteID { get; set; }
        public int? contactoID { get; set; }
        public int? responsableID { get; set; }
        public int logusucreoID { get; set; }
        public int? logusumodificoID { get; set; }
        public DateTime logfechacreo { get; set; }
        public DateTime? logfechamodi { get; set; }
    }

    public partial class infocontacto
    {
    }

    public partial class inforiesgo
    {
        public int id { get; set; }
    }

    public partial class inforiesgodet
    {
    }

    public partial class informebinx
    {
    }

    public partial class infousuario
    {
    }

    public partial class invenfis
    {
    }

    public partial class invenfisdet
    {
    }

    public partial class inventdim
    {
        /// <summary>
        /// The key is a long rather than an int, so it can go past int.MaxValue (2,147,483,647).
        /// </summary>
        public long id { get; set; }
        /// <summary>
        /// articuloID is a string while the other dimension keys are nullable ints; each of those
        /// can be null, and lote and serie likewise start as null.
        /// </summary>
        public string articuloID { get; set; }
        public int? bodegaID { get; set; }
        public int? colorID { get; set; }
        public int? tamanoID { get; set; }
        public int? estiloID { get; set; }
        public int? configuracionID { get; set; }
        public string lote { get; set; }
        public string serie { get; set; }
    }

    public partial class inventdimcombinacion
    {
    }

    public partial class itDocPedido
    {
        public int pedidoID { get; set; }
    }

    public partial class itart
    {
        /// <summary>
        /// itartrID and cantcruza are nullable and start as null; the non-nullable numeric members
        /// below start at 0 and every bool flag at false.
        /// </summary>
        public int? itartrID { get; set; }
        public int? cantcruza { get; set; }
        public string articuloID { get; set; }
        /// <summary>
        /// Navigation members such as documento, articulo and bodega start as null, and nothing in
        /// this class links them to the matching ID members, so setting one does not update the
        /// other.
        /// </summary>
        public documento documento { get; set; }
        public bool aprobado { get; set; }
        /// <summary>
        /// Starts as an empty HashSet, so a new itart can be enumerated or added to without a null
        /// check; with default equality the same docpendiente instance added twice is stored once.
        /// </summary>
        public ICollection<docpendiente> docpendientes { get; set; } = new HashSet<docpendiente>();
        public int? documentID { get; set; }
        public bool otroscostos { get; set; }
        public articulo articulo { get; set; }
        public areadatos areadatos { get; set; }
        public bodega bodega { get; set; }
        public listprecio listprecio { get; set; }
        public tariva tariva { get; set; }
        public ccosto ccosto { get; set; }
        public articulobase articulobase { get; set; }
        public bool recreacosto { get; set; }
        public string costerror { get; set; }
        /// <summary>
        /// Also starts as an empty HashSet, so a new instance has zero itartfuturos rather than a
        /// null collection.
        /// </summary>
        public ICollection<itartfuturo> itartfuturos { get; set; } = new HashSet<itartfuturo>();
        /// <summary>
        /// estadolocal and tipoit are short, holding values from -32,768 to 32,767.
        /// </summary>
        public short estadolocal { get; set; }
        public int ordencompra { get; set; }
        public int pendentregar { get; set; }
        public decimal vrico { get; set; }
        /// <summary>
        /// cantidad is an int and holds whole units only, whereas cantidadpres, cantidadsugerida,
        /// porrecibir and pendiente are decimals and keep fractions such as 2.5.
        /// </summary>
        public int cantidad { get; set; }
        public string numero1 { get; set; }
        public int id { get; set; }
        public string item { get; set; }
        public int artID { get; set; }
        public decimal descuento { get; set; }
        /// <summary>
        /// canttot, vrneto, vrneto2, vrivaind, vriva, vrunit, vrprecio and piva are strings, so any
        /// arithmetic on them needs a parse first, while vrtotal, descuento, porcdesc2 and tasaiva
        /// are decimals usable directly.
        /// </summary>
        public string canttot { get; set; }
        public string vrneto { get; set; }
        public decimal vrtotal { get; set; }
        public string vrneto2 { get; set; }
        public string vrivaind { get; set; }
        public decimal porcdesc2 { get; set; }
        public decimal tasaiva { get; set; }
        /// <summary>
        /// bodegaID and listprecioID are strings, unlike the int tarivaID; the bodega, listprecio
        /// and tariva navigations are separate members and do not change when these IDs do.
        /// </summary>
        public string bodegaID { get; set; }
        public string tipo { get; set; }
        public string numero { get; set; }
        public int estado { get; set; }
        public decimal cantidadpres { get; set; }
        public string listprecioID { get; set; }
        public string piva { get; set; }
        public string vriva { get; set; }
        public string vrunit { get; set; }
        public int tarivaID { get; set; }
        public string vrprecio { get; set; }
        public int pendconsumo { get; set; }
        public string lote { get; set; }
        public adicionalescol adicionalescol { get; set; }
        public string cantpendconfirmada { get; set; }
        /// <summary>
        /// A long key, so a variant ID above 2,147,483,647 still fits.
        /// </summary>
        public long articulobasevarianteID { get; set; }
        public short tipoit { get; set; }
        public presentacion presentacion { get; set; }
        public string pdto { get; set; }
        public string pdto1 { get; set; }
        public string pdto2 { get; set; }
        public string pdto3 { get; set; }
        public string pdtoe { get; set; }
        public bool especial { get; set; }
        public string orden { get; set; }
        public decimal cantidadsugerida { get; set; }
        public decimal porrecibir { get; set; }
        public decimal pendiente { get; set; }
        /// <summary>
        /// cajas is nullable, so null stays distinct from zero, while undsueltas is held as a
        /// string.
        /// </summary>
        public int? cajas { get; set; }
        public string undsueltas { get; set; }
        public decimal vrcostototal { get; set; }
    }

    public partial class itartfuturo
    {
    }

    public partial class itartimpto
    {
    }

    public partial class itcajamenor
    {
    }

    public partial class itcheque
    {
    }

    public partial class itcomprobante
    {
        /// <summary>
        /// debe, haber and their tax totals are four separate decimals defaulting to 0; nothing
        /// here computes one from another, and formapago and vl_1 are strings.
        /// </summary>
        public string formapago { get; set; }
        public int documentoID { get; set; }
        public decimal debeTotalimpuesto { get; set; }
        public decimal haberTotalimpuesto { get; set; }
        public decimal debe { get; set; }
        public decimal haber { get; set; }
        public string vl_1 { get; set; }
    }

    public partial class itconcilia
    {
    }

    public partial class itcontab
    {
        /// <summary>
        /// debito and credito are non-nullable decimals defaulting to 0, while valorex, cantidad,
        /// base2 and factorpres are nullable, so an unset value reads null rather than 0.
        /// </summary>
        public string ref1 { get; set; }
        public string articuloID { get; set; }
        public int empresaID { get; set; }
        public string cuentaID { get; set; }
        public int areadatosID { get; set; }
        public string terceroID { get; set; }
        public string ccostoID { get; set; }
        public string detalle { get; set; }
        public decimal debito { get; set; }
        public decimal credito { get; set; }
        public decimal? valorex { get; set; }
        public int? docrelaID { get; set; }
        public string cuotadocr { get; set; }
        /// <summary>
        /// The @ escapes the C# keyword base; reflection and serializers see the property name as
        /// base.
        /// </summary>
        public decimal @base { get; set; }
        public int documentID { get; set; }
        public cuenta cuenta { get; set; }
        public documento documento { get; set; }
        public tercero tercero { get; set; }
        public bool auto { get; set; }
        public ccosto ccosto { get; set; }
        /// <summary>
        /// documentorela is a second navigation of type documento beside documento; docrelaID, the
        /// nullable int above, starts as null.
        /// </summary>
        public documento documentorela { get; set; }
        public areadatos areadatos { get; set; }
        public string bodegaID { get; set; }
        public decimal? cantidad { get; set; }
        public string ref2 { get; set; }
        public string ref3 { get; set; }
        public decimal? base2 { get; set; }
        public string presentacion { get; set; }
        public decimal? factorpres { get; set; }
        public string costerror { get; set; }
    }

    public partial class itcontabrela
    {
    }

    public partial class itdocumento
    {
        /// <summary>
        /// cuentaID and terceroID are ints here, whereas itcontab holds both as strings, so values
        /// cannot pass between the two classes without conversion.
        /// </summary>
        public int cuentaID { get; set; }
        public int terceroID { get; set; }
        public int id { get; set; }
        public int documentoID { get; set; }
        /// <summary>
        /// credito and debito are nullable, so a missing amount stays distinguishable from 0.
        /// </summary>
        public decimal? credito { get; set; }
        public decimal? debito { get; set; }
        public cuenta cuenta { get; set; }
        public ccosto ccosto { get; set; }
        public areadatos areadatos { get; set; }
        /// <summary>
        /// Named documentoNavigation and kept apart from the int documentoID; setting one leaves
        /// the other unchanged.
        /// </summary>
        public documento documentoNavigation { get; set; }
    }

    public partial class itemscambio
    {
        public articulo articulo { get; set; }
        public int documentID { get; set; }
        public bodega bodega { get; set; }
    }

    public partial class itestadofe
    {
        /// <summary>
        /// fechahora is non-nullable and defaults to DateTime.MinValue, while docnomicontratoID is
        /// nullable, so a row may carry no contract key.
        /// </summary>
        public int documentID { get; set; }
        public EstadoDocumentoFE estadofe { get; set; }
        public DateTime fechahora { get; set; }
        public int? docnomicontratoID { get; set; }
        public int id { get; set; }
        public string observac { get; set; }
    }

    public partial class itformula
    {
        /// <summary>
        /// fechainicio and fechafin are non-nullable, so both bounds always hold a value; expresion
        /// is stored as plain text.
        /// </summary>
        public int formulaID { get; set; }
        public DateTime fechainicio { get; set; }
        public DateTime fechafin { get; set; }
        public string expresion { get; set; }
    }

    public partial class itfpago
    {
        /// <summary>
        /// fpagoID and ccostoID are strings and areadatosID a nullable int, while fpago, ccosto and
        /// areadatos are separate navigations that start as null.
        /// </summary>
        public fpago fpago { get; set; }
        public cheque cheque { get; set; }
        public int documentID { get; set; }
        public ccosto ccosto { get; set; }
        public tercero tercero { get; set; }
        public areadatos areadatos { get; set; }
        public string fpagoID { get; set; }
        public string ccostoID { get; set; }
        public int? areadatosID { get; set; }
        public int empresaID { get; set; }
        public decimal vrfpago { get; set; }
        public string num { get; set; }
        public string voucher { get; set; }
        /// <summary>
        /// transacbancariacliente defaults to false, and fechatransacbancaria is nullable, so it
        /// can stay null when no date is given.
        /// </summary>
        public bool transacbancariacliente { get; set; }
        public DateTime? fechatransacbancaria { get; set; }
        public string bancotransacbancariaID { get; set; }
    }

    public partial class itimptoresu
    {
    }

    public partial class itimptorete
    {
    }

    public partial class itimpuesto
    {
        /// <summary>
        /// C# names are case-sensitive, so ItemId, itemID and ID are three distinct properties;
        /// assigning ItemId leaves itemID at 0.
        /// </summary>
        public int documentoID { get; set; }
        public int ItemId { get; set; }
        public int cuentaimpuestoID { get; set; }
        public int cuentapagarid { get; set; }
        public decimal descuento { get; set; }
        /// <summary>
        /// factor, descuento and valorbase are decimals, so a factor like 0.19 is held exactly
        /// rather than as a binary approximation.
        /// </summary>
        public decimal factor { get; set; }
        public int ID { get; set; }
        public int itemID { get; set; }
        public decimal valorbase { get; set; }
    }

    public partial class itinvent
    {
        /// <summary>
        /// documentID and documentoid are distinct properties because C# is case-sensitive;
        /// assigning one leaves the other at 0.
        /// </summary>
        public int empresaID { get; set; }
        public int estadocosto { get; set; }
        public DateTime fecha { get; set; }
        public int documentID { get; set; }
        public articulo articulo { get; set; }
        public int documentoid { get; set; }
        public string clasedoc { get; set; }
        public bool movimiento { get; set; }
        public string articuloID { get; set; }
        public bodega bodega { get; set; }
        /// <summary>
        /// valorpesoexento, valorpesogravado, credito, valorpdcto, cantidad and vrcostototal are
        /// decimals defaulting to 0; nothing here sums them or checks them against one another.
        /// </summary>
        public decimal valorpesoexento { get; set; }
        public decimal valorpesogravado { get; set; }
        public decimal credito { get; set; }
        public decimal valorpdcto { get; set; }
        public documento documento { get; set; }
        public decimal cantidad { get; set; }
        public string bodegaID { get; set; }
        public int areadatosID { get; set; }
        public decimal vrcostototal { get; set; }
    }

    public partial class itnomi
    {
        public int id { get; set; }
    }

    public partial class itnomiresolformula
    {
    }

    public partial class itnovedad
    {
    }

    public partial class itordcomprarelaitpedido
    {
        /// <summary>
        /// Pairs one itordcompraID with one itpedID; both are non-nullable, so an unset side reads
        /// 0.
        /// </summary>
        public int itordcompraID { get; set; }
        public int itpedID { get; set; }
    }

    public partial class itpedreladoccedi
    {
        public int itpedID { get; set; }
    }

    public partial class itpedrelafactuprog
    {
        public int itpedID { get; set; }
    }

    public partial class itprestacionsocial
    {
        /// <summary>
        /// dias and diasfiscal are decimals, so fractional days such as 15.5 can be stored, and
        /// valor likewise defaults to 0.
        /// </summary>
        public string claseconcepto { get; set; }
        public string subtipodoc { get; set; }
        public DateTime fecha { get; set; }
        public int contratoID { get; set; }
        public int empresaID { get; set; }
        public int documentID { get; set; }
        public decimal valor { get; set; }
        public decimal dias { get; set; }
        public decimal diasfiscal { get; set; }
    }

    public partial class itpuc
    {
    }

    public partial class ittran
    {
        /// <summary>
        /// documentoID and documentoid differ only in case and are independent ints, as are itemid
        /// and hijoitemid, so each has to be set on its own.
        /// </summary>
        public int documentoID { get; set; }
        public bool tipomovcontable { get; set; }
        public int documentoid { get; set; }
        public int itemid { get; set; }
        public int hijoitemid { get; set; }
        public decimal valorempresa { get; set; }
        public int id { get; set; }
        public string tabla { get; set; }
        public DateTime logfechacreacion { get; set; }
        public string tipoitransaccion { get; set; }
        public int terceroid { get; set; }
        /// <summary>
        /// ittranactivo, cuenta and cuentacontrap are navigations that start as null; cuenta and
        /// cuentacontrap share the type cuenta.
        /// </summary>
        public ittranactivo ittranactivo { get; set; }
        public cuenta cuenta { get; set; }
        public cuenta cuentacontrap { get; set; }
        public decimal credito { get; set; }
        public string itemindex { get; set; }
    }

    public partial class ittranactivo
    {
        public atfactivo atfactivo { get; set; }
    }

    public partial class jornadafis
    {
    }

    public partial class liccuentausuario
    {
        /// <summary>
        /// terceroID is a string held beside the tercero navigation; setting one does not update
        /// the other.
        /// </summary>
        public tercero tercero { get; set; }
        public int id { get; set; }
        public string terceroID { get; set; }
    }

    public partial class licencia
    {
        public tercero tercero { get; set; }
        public string terceroID { get; set; }
        /// <summary>
        /// servidorbd, bdmovil, usumovil and pwdmovil are plain strings that start as null.
        /// </summary>
        public string servidorbd { get; set; }
        public string bdmovil { get; set; }
        public string usumovil { get; set; }
        public string pwdmovil { get; set; }
    }

    public partial class licenciamovil
    {
    }

    public partial class licmoduloaplicacion
    {
    }

    public partial class licmoduloempresa
    {
    }

    public partial class licrecurso
    {
    }

    public partial class licrecursoempresa
    {
    }

    public partial class licusuariomodulo
    {
    }

    public partial class licversionaplicacion
    {
        /// <summary>
        /// The version parts are separate ints, so comparing them as numbers orders 2.10 after 2.9,
        /// which a text comparison of 2.10 and 2.9 would not.
        /// </summary>
        public int aplicacion { get; set; }
        public int vmayor { get; set; }
        public int vmenor { get; set; }
        public int vcompilacion { get; set; }
        public int vrevision { get; set; }
        public int id { get; set; }
    }

    public partial class limite
    {
        /// <summary>
        /// Id is capitalised here, unlike the lower-case id of most entities in this file; clase
        /// and subclase are nullable, so either may be left null.
        /// </summary>
        public int Id { get; set; }
        public int? clase { get; set; }
        /// <summary>
        /// devengodesde/devengohasta and limiteinf/limitesup are two decimal pairs; nothing in this
        /// class checks that each lower value is at most its upper one.
        /// </summary>
        public decimal devengodesde { get; set; }
        public decimal devengohasta { get; set; }
        /// <summary>
        /// esporcentaje and esuvt are independent flags, so this class lets both be true at once.
        /// </summary>
        public bool esporcentaje { get; set; }
        public bool esuvt { get; set; }
        public DateTime fechafin { get; set; }
        public DateTime fechaini { get; set; }
        public decimal limiteinf { get; set; }
        public decimal limitesup { get; set; }
        /// <summary>
        /// periodos is an int and defaults to 0 when unset.
        /// </summary>
        public int periodos { get; set; }
        public int? subclase { get; set; }
    }

    public partial class limitepromo
    {
    }

    public partial class linea
    {
        public string nombre { get; set; }
        public string codigo { get; set; }
    }

    public partial class listprecio
    {
        /// <summary>
        /// codigo is a string while areadatosID is a nullable int and may be null; comun, inactivo,
        /// interad and esprebase all default to false.
        /// </summary>
        public string codigo { get; set; }
        public string nombre { get; set; }
        public int? areadatosID { get; set; }
        public bool comun { get; set; }
        public bool inactivo { get; set; }
        public bool interad { get; set; }
        public bool esprebase { get; set; }
        public string listpresustID { get; set; }
    }

    public partial class logerror
    {
    }

    public partial class logoempresa
    {
        public int empresaID { get; set; }
    }

    public partial class logprecio
    {
    }

    public partial class logpreciopendiente
    {
    }

    public partial class logtransac
    {
        /// <summary>
        /// fechaoper is non-nullable but fechadoc is nullable, so a log entry can carry an
        /// operation time with no document date.
        /// </summary>
        public DateTime fechaoper { get; set; }
        public string terceroID { get; set; }
        public string articuloID { get; set; }
        public string tipooper { get; set; }
        public string usuario { get; set; }
        public string tipo { get; set; }
        public int id { get; set; }
        public string numero { get; set; }
        public DateTime? fechadoc { get; set; }
        public string logpcname { get; set; }
        public string observa { get; set; }
    }
}
