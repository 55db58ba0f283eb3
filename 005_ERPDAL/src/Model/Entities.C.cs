// Entidades del ERP: una clase por tabla de dbo, con las columnas y navegaciones que usa la capa de datos.
using System;
using System.Collections.Generic;

namespace ERP.Entities
{
    public partial class cajamenor
    {
    }

    public partial class cajapos
    {
    }

    public partial class cambiosapp
    {
    }

    public partial class canalventa
    {
    }

    public partial class cargo
    {
    }

    public partial class categoriagasto
    {
    }

    public partial class categoriaproyecto
    {
    }

    public partial class causperdioportu
    {
    }

    public partial class ccosto
    {
        /// <summary>
        /// Holds row values as auto-properties with no logic of their own. A related record appears
        /// as a key property, as an object reference, or as both. One-to-many links are collections
        /// that start as an empty HashSet when the object is built, so callers can add to them at
        /// once without a null check. Setters store whatever they are given: nothing here checks
        /// ranges or formats, or whether a key agrees with the reference beside it.
        /// </summary>
        public string codigo { get; set; }
        public string sn { get; set; }
        public string nombre { get; set; }
        public int nivel { get; set; }
        public int orden { get; set; }
        public parcostodoc parcostodoc { get; set; }
        public string path { get; set; }
    }

    public partial class centrored
    {
        public int id { get; set; }
        public string codigo { get; set; }
    }

    public partial class cheque
    {
        public Guid chequeID { get; set; }
        /// <summary>
        /// titular and beneficiario are two independent tercero references, so a cheque can point
        /// to two different terceros, or to the same one twice; setting one leaves the other as it
        /// was.
        /// </summary>
        public tercero titular { get; set; }
        public tercero beneficiario { get; set; }
        public string estado { get; set; }
        public DateTime fechaestado { get; set; }
        /// <summary>
        /// Starts as an empty HashSet, so a new cheque can take flujocheque entries through Add
        /// straight away; an Add of an item the set already holds, by that item's Equals, is
        /// ignored and returns false.
        /// </summary>
        public ICollection<flujocheque> flujocheques { get; set; } = new HashSet<flujocheque>();
    }

    public partial class chequecausaldev
    {
    }

    public partial class ciudad
    {
        public string codigo { get; set; }
        public dpto dpto { get; set; }
        public string nombre { get; set; }
        /// <summary>
        /// dptoID and the dpto reference above are separate auto-properties; assigning one does not
        /// change the other, so code that reads both must set both.
        /// </summary>
        public string dptoID { get; set; }
        /// <summary>
        /// A ciudad carries three identifiers: the int id and the strings codigo and ciudadID.
        /// direccionpostal, documento and empresa point to a city through a string ciudadID, while
        /// documento.ciudadReteivaID is an int.
        /// </summary>
        public int id { get; set; }
        /// <summary>
        /// A bool that defaults to false, so a newly built ciudad counts as active until inactiva
        /// is set.
        /// </summary>
        public bool inactiva { get; set; }
        public string ciudadID { get; set; }
    }

    public partial class clasedoc
    {
        public string id { get; set; }
        public string nombre { get; set; }
    }

    public partial class clasifidoc
    {
        public string nombre { get; set; }
        public procenegocio procenegocio { get; set; }
        public int id { get; set; }
        /// <summary>
        /// Non-nullable, so a new clasifidoc reads 0 here until a procenegocio key is assigned,
        /// even when the procenegocio reference is set.
        /// </summary>
        public int procenegocioID { get; set; }
        public string codigo { get; set; }
    }

    public partial class cliente
    {
        public string zonaID { get; set; }
        public string vendedorID { get; set; }
        public string id { get; set; }
        public zona zona { get; set; }
    }

    public partial class cntactivirel
    {
    }

    public partial class codbar
    {
        public string articuloID { get; set; }
        public articulo articulo { get; set; }
        public string codbarra { get; set; }
        /// <summary>
        /// Nullable, so a bar code can exist with no presentacion; cantidad is a decimal and can
        /// hold fractional quantities.
        /// </summary>
        public int? presentacionID { get; set; }
        public int id { get; set; }
        public presentacion presentacion { get; set; }
        public decimal cantidad { get; set; }
    }

    public partial class coddian
    {
        public string codigo { get; set; }
    }

    public partial class coddiancatalogonombrevalor
    {
        public string nombre { get; set; }
        public string codigo { get; set; }
    }

    public partial class coddianvalor
    {
    }

    public partial class codeudor
    {
    }

    public partial class concepto
    {
        public int id { get; set; }
    }

    public partial class conceptofijo
    {
        public conceptonomina conceptonomina { get; set; }
        /// <summary>
        /// contratoID may be null, while nominaID and conceptonominaID are strings that read null
        /// until assigned; the contrato, nomina and conceptonomina references are kept apart from
        /// these keys.
        /// </summary>
        public int? contratoID { get; set; }
        public int id { get; set; }
        public bool liquidar { get; set; }
        public contrato contrato { get; set; }
        public nomina nomina { get; set; }
        /// <summary>
        /// valorfijo is an int and holds whole numbers only, unlike the decimal valorcredito below;
        /// for example 1500.75 fits in valorcredito but not in valorfijo.
        /// </summary>
        public int valorfijo { get; set; }
        public int cada { get; set; }
        public string nominaID { get; set; }
        public string conceptonominaID { get; set; }
        public decimal valorcredito { get; set; }
        public string nota { get; set; }
    }

    public partial class conceptonomina
    {
        public string clase { get; set; }
        public string codigo { get; set; }
        public formula formula { get; set; }
        public string conceptosdependientes { get; set; }
        /// <summary>
        /// Starts empty, so the accounts for a new conceptonomina can be added without first
        /// creating the collection.
        /// </summary>
        public ICollection<ctasconceptonomi> ctasconceptonomis { get; set; } = new HashSet<ctasconceptonomi>();
        public string nombre { get; set; }
        public string tipo { get; set; }
        public tercero tercero { get; set; }
        public bool aplicaporausentismo { get; set; }
        public string subclase { get; set; }
        public int formulaID { get; set; }
        public string terceroID { get; set; }
        public string tipofondo { get; set; }
        /// <summary>
        /// The rounding settings come in two parallel groups, the plain one and the one ending in
        /// base; each group has a bool flag, a formula string and a decimal factor. The flag is
        /// stored on its own, so the formula and factor keep their values when the flag is false.
        /// </summary>
        public bool aplicarredondeoparticular { get; set; }
        public string formulaparticularredondeo { get; set; }
        public decimal factorparticularredondeo { get; set; }
        public bool aplicarredondeoparticularbase { get; set; }
        public string formulaparticularredondeobase { get; set; }
        public decimal factorparticularredondeobase { get; set; }
        public string varbase { get; set; }
        public string varporcen { get; set; }
        public string exportplantillanovedades { get; set; }
        public string exportplantillaconcefijos { get; set; }
    }

    public partial class conceptonov
    {
        public int? contratoID { get; set; }
        public string nominaID { get; set; }
        public periodonomi periodonomi { get; set; }
        public conceptonomina conceptonomina { get; set; }
        public int periodonomiID { get; set; }
        public contrato contrato { get; set; }
        public decimal horas { get; set; }
        public int id { get; set; }
        /// <summary>
        /// Both ends of the date range are nullable, so a novelty can have an open start, an open
        /// end or no dates at all; horas is a decimal and can hold fractions.
        /// </summary>
        public DateTime? fechadesde { get; set; }
        public DateTime? fechahasta { get; set; }
        public nomina nomina { get; set; }
    }

    public partial class conceptoretecod
    {
        public string conceptonominaID { get; set; }
        public int claseid { get; set; }
        /// <summary>
        /// subclaseid is nullable, while claseid is a required int that defaults to 0.
        /// </summary>
        public int? subclaseid { get; set; }
        public string detalle { get; set; }
    }

    public partial class conceptosporausentismo
    {
        public string conceptoausentismoID { get; set; }
        public int id { get; set; }
        public string conceptoID { get; set; }
        public string solotiempo { get; set; }
    }

    public partial class conciliabanco
    {
        public int id { get; set; }
    }

    public partial class condicionpromo
    {
    }

    public partial class condipago
    {
        public string nombre { get; set; }
        public string codigo { get; set; }
        public int fpagoID { get; set; }
    }

    public partial class consservicio
    {
    }

    public partial class contacto
    {
    }

    public partial class contrato
    {
        public int? areacostoID { get; set; }
        public int? areadatosID { get; set; }
        public string tipocotizante { get; set; }
        public decimal porcen_empleador { get; set; }
        /// <summary>
        /// These working-time figures are nullable decimals, so null (not set) can be told apart
        /// from 0; porcen_empleador above is non-nullable and reads 0 until assigned.
        /// </summary>
        public decimal? horasmeslaboral { get; set; }
        public decimal? diasmeslaboral { get; set; }
        public decimal? horasturnolaboral { get; set; }
        public decimal? horasturnolaboralapagar { get; set; }
        public decimal? diasvaca { get; set; }
        public decimal? diasparavaca { get; set; }
        public string tipoliquidacion { get; set; }
        public string tipocontrato { get; set; }
        public string tipovinculacion { get; set; }
        public string ffinindemnizacion { get; set; }
        public int id { get; set; }
        public string estado { get; set; }
        public int empresaID { get; set; }
        public string numcontrato { get; set; }
        public string terceroID { get; set; }
        public tercero tercero1 { get; set; }
        public DateTime? fvacacionpagas { get; set; }
        public DateTime fechaini { get; set; }
        public string motivoretiro { get; set; }
        public string nominaID { get; set; }
        public nomina nomina { get; set; }
        /// <summary>
        /// fechafin is a non-nullable DateTime, so a contrato with no end date reads
        /// DateTime.MinValue here; fvacacionpagas, by contrast, can be null.
        /// </summary>
        public DateTime fechafin { get; set; }
    }

    public partial class contratocop
    {
        public int copropiedadID { get; set; }
        public string terceroID { get; set; }
        public int id { get; set; }
        public DateTime fechainicial { get; set; }
        public DateTime fechafinal { get; set; }
        public string diafacturacion { get; set; }
    }

    public partial class copropiedad
    {
        public int id { get; set; }
        public string area { get; set; }
        /// <summary>
        /// area and coeficiente are strings, so any arithmetic on them needs parsing first, and
        /// nothing here stops a non-numeric value.
        /// </summary>
        public string coeficiente { get; set; }
        public string direccion { get; set; }
        public string nombre { get; set; }
        public string nro { get; set; }
        public string observac { get; set; }
        public string telefono { get; set; }
    }

    public partial class crmactivirel
    {
    }

    public partial class ctaimpuesto
    {
    }

    public partial class ctas
    {
        public string cuentaID { get; set; }
        public string tipocuentaEnum { get; set; }
    }

    public partial class ctasconceptonomi
    {
        public int id { get; set; }
        public string ajuste { get; set; }
        /// <summary>
        /// areacostoID is a required int here, while contrato.areacostoID is nullable; copying a
        /// null contrato value into it needs an explicit fallback.
        /// </summary>
        public int areacostoID { get; set; }
        public int ctadebitoID { get; set; }
        public int ctacreditoID { get; set; }
        public string conceptonominaID { get; set; }
    }

    public partial class ctasflu
    {
    }

    public partial class ctasingredev
    {
    }

    public partial class cuenta
    {
        /// <summary>
        /// The four req flags are independent bools that default to false, so a new cuenta requires
        /// none of them until they are set.
        /// </summary>
        public bool reqteracum { get; set; }
        public bool reqccoacum { get; set; }
        public bool reqdocacum { get; set; }
        public bool reqartacum { get; set; }
        public string codigo { get; set; }
        public string nombre { get; set; }
        public string codigopadre { get; set; }
        public string nat { get; set; }
        public bool tienemenor { get; set; }
        public bool inactivo { get; set; }
        public int numero { get; set; }
        public string tipocta { get; set; }
        public string CuentaBancHomologacodigo { get; set; }
        /// <summary>
        /// cuentapagar refers to another cuenta, so accounts can form chains; codigopadre, by
        /// contrast, names a parent only by its string code.
        /// </summary>
        public cuenta cuentapagar { get; set; }
        public tercero bancoterce { get; set; }
        public bool multiplecxp { get; set; }
        public itpuc itpuc { get; set; }
    }

    public partial class cuentaterc
    {
        /// <summary>
        /// Both keys are ints here, while other entities in this document hold the tercero key as a
        /// string (documento.terceroID, contrato.terceroID), so values cannot move between them
        /// without conversion.
        /// </summary>
        public int cuentaID { get; set; }
        public int terceroID { get; set; }
        public int TipoIntegracionID { get; set; }
    }
}
