// Entidades del ERP: una clase por tabla de dbo, con las columnas y navegaciones que usa la capa de datos.
using System;
using System.Collections.Generic;

namespace ERP.Entities
{
    public partial class actiecon
    {
        public string codigo { get; set; }
    }

    public partial class actividad
    {
    }

    public partial class adicionalescol
    {
        /// <summary>
        /// Nullable DateTime, so a row with no value reads as null rather than DateTime.MinValue.
        /// </summary>
        public DateTime? fechapedpos { get; set; }
        public string OCcliente { get; set; }
    }

    public partial class amordif
    {
    }

    public partial class amortiza
    {
    }

    public partial class aplicacionanticipo
    {
        public int documentoxcobrarid { get; set; }
    }

    public partial class apliincorpora
    {
        public int acreedorid { get; set; }
    }

    public partial class archivo
    {
        public int id { get; set; }
        public string nombre { get; set; }
        public bool anulado { get; set; }
        public string codigo { get; set; }
        public int clasifidocID { get; set; }
    }

    public partial class areacosto
    {
        public string nombre { get; set; }
    }

    public partial class areadatos
    {
        public bool esnif { get; set; }
        /// <summary>
        /// Nullable, so a row may carry no value here; id, empresaID and paisregionfiscal are
        /// non-nullable ints that read 0 on a new instance until set.
        /// </summary>
        public int? padreID { get; set; }
        public int id { get; set; }
        public string nombre { get; set; }
        public int empresaID { get; set; }
        public int paisregionfiscal { get; set; }
    }

    public partial class artatributo
    {
        public int tipoatributoID { get; set; }
        public string nombre { get; set; }
        public int id { get; set; }
        public decimal valortextopredet { get; set; }
    }

    public partial class artcolor
    {
    }

    public partial class artconfiguracion
    {
    }

    public partial class artcostoarticulo
    {
    }

    public partial class arthistocompra
    {
        public string articuloID { get; set; }
        public string ProveedorID { get; set; }
        public int empresaID { get; set; }
    }

    public partial class artdimvariantearticulo
    {
    }

    public partial class artestilo
    {
    }

    public partial class artgrupoctasvigencia
    {
    }

    public partial class artgrupodimalmacenamiento
    {
    }

    public partial class artgrupodimalmacenamientoarticulo
    {
    }

    public partial class artgrupodimalmacenamientoconfig
    {
    }

    public partial class artgrupodimarticulo
    {
    }

    public partial class artgrupodimarticuloarticulo
    {
    }

    public partial class artgrupodimarticuloconfig
    {
    }

    public partial class artgrupodimseguimiento
    {
    }

    public partial class artgrupodimseguimientoarticulo
    {
    }

    public partial class artgrupodimseguimientoconfig
    {
    }

    public partial class articulo
    {
        public string codigo { get; set; }
        public string detalle { get; set; }
        /// <summary>
        /// Typed long like articulobase.id and non-nullable, so a new articulo holds 0 here until a
        /// value is assigned.
        /// </summary>
        public long articulobaseID { get; set; }
        public string codigobase { get; set; }
        public string nombrepres { get; set; }
        /// <summary>
        /// Collection initializers make every collection property of a new articulo an empty
        /// HashSet, so code can Add or enumerate without a null check; adding the same instance
        /// twice keeps one entry, and the property is null only if explicitly set to null.
        /// </summary>
        public ICollection<presentacion> presentaciones { get; set; } = new HashSet<presentacion>();
        /// <summary>
        /// Reference properties such as articulobase, grupo, marca or tariva are null on a new
        /// instance and stay null until assigned or loaded.
        /// </summary>
        public articulobase articulobase { get; set; }
        public grupoctas grupoctas { get; set; }
        public int entidadderivada { get; set; }
        public string tipo { get; set; }
        public string productoID { get; set; }
        public ICollection<precio> precios { get; set; } = new HashSet<precio>();
        public string marcaID { get; set; }
        public string grupoID { get; set; }
        public string lineaID { get; set; }
        public string anexo2 { get; set; }
        public string codigo2 { get; set; }
        public ICollection<provart> provarts { get; set; } = new HashSet<provart>();
        public grupo grupo { get; set; }
        public marca marca { get; set; }
        public linea linea { get; set; }
        public tariva tariva { get; set; }
        public ccosto ccosto { get; set; }
        public existencia existencia { get; set; }
        public string nombre { get; set; }
        public bool inactivo { get; set; }
        public producto producto { get; set; }
        public ICollection<imagenarticulo> imagenarticulos { get; set; } = new HashSet<imagenarticulo>();
        public ICollection<artkit> artkits_kitID { get; set; } = new HashSet<artkit>();
        public string ubica { get; set; }
        /// <summary>
        /// Nullable decimals, so an unset peso or impoconsumo (null) stays distinct from an
        /// explicit 0.
        /// </summary>
        public decimal? peso { get; set; }
        public string tarivaID { get; set; }
        public string grupoctasID { get; set; }
        public string ccostoID { get; set; }
        public string codigo3 { get; set; }
        public string refprovee { get; set; }
        public string tiposerv { get; set; }
        public decimal? impoconsumo { get; set; }
    }

    public partial class articuloGruposRow
    {
        public string grupoID { get; set; }
        public string descripcion { get; set; }
    }

    public partial class articuloMarcasRow
    {
        public string marcaID { get; set; }
        public string nombreMarca { get; set; }
    }

    public partial class articuloarttag
    {
        /// <summary>
        /// Holds both scalar keys (articuloID as string, arttagID as int like arttag.id) and the
        /// articulo and arttag objects; these are separate properties, so setting one does not by
        /// itself assign the other in this class.
        /// </summary>
        public string articuloID { get; set; }
        public arttag arttag { get; set; }
        public int id { get; set; }
        public articulo articulo { get; set; }
        public int arttagID { get; set; }
        public int empresaID { get; set; }
    }

    public partial class articulobase
    {
        public long id { get; set; }
        public int tipoproducto { get; set; }
        public int relacioninstanciatipo { get; set; }
        /// <summary>
        /// Nullable long matching the type of id; null means the row has no value for its parent.
        /// </summary>
        public long? articulobasepadreID { get; set; }
        public string codigo { get; set; }
        public string nombrebusqueda { get; set; }
        /// <summary>
        /// Both this reference and the articulobases collection are typed articulobase, so rows of
        /// this class can link to other rows of the same class; the collection starts as an empty
        /// HashSet.
        /// </summary>
        public articulobase articulobasepadre { get; set; }
        public ICollection<articulobase> articulobases { get; set; } = new HashSet<articulobase>();
        public int empresaID { get; set; }
    }

    public partial class articulorelacion
    {
    }

    public partial class articulotiporelacion
    {
    }

    public partial class artkit
    {
        public string kitID { get; set; }
        public string articuloID { get; set; }
        /// <summary>
        /// Decimal, so fractional quantities such as 0.5 are stored exactly.
        /// </summary>
        public decimal cantidad { get; set; }
    }

    public partial class artopcionesvalortipoatributo
    {
        public int valorID { get; set; }
        public string atributoID { get; set; }
        public int tipoatributoID { get; set; }
        public int id { get; set; }
    }

    public partial class artsmodelopre
    {
    }

    public partial class artspromo
    {
    }

    public partial class arttag
    {
        public string nombre { get; set; }
        public int id { get; set; }
        public int empresaID { get; set; }
    }

    public partial class arttamano
    {
    }

    public partial class arttipoatributo
    {
        public string nombre { get; set; }
        public int id { get; set; }
        public bool eslistafija { get; set; }
        public string tipodato { get; set; }
    }

    public partial class arttipocaducidad
    {
        public string nombre { get; set; }
        public int id { get; set; }
        public string codigo { get; set; }
        public string vidautil { get; set; }
    }

    public partial class artvalor
    {
        public int id { get; set; }
        public artvalortexto artvalortexto { get; set; }
    }

    public partial class artvaloratributoarticulobase
    {
    }

    public partial class artvaloratributoarticulomaestro
    {
        /// <summary>
        /// Long like articulobase.id; the articulobasemaestro property below is the matching
        /// articulobase object, and atributoID and valorID are ints alongside the artatributo and
        /// artvalor objects.
        /// </summary>
        public long articulobasemaestroID { get; set; }
        public artvalor artvalor { get; set; }
        public int atributoID { get; set; }
        public int valorID { get; set; }
        public int id { get; set; }
        public artatributo artatributo { get; set; }
        public articulobase articulobasemaestro { get; set; }
    }

    public partial class artvalortexto
    {
        public int valorID { get; set; }
        public int id { get; set; }
        public string valortexto { get; set; }
    }

    public partial class artvariantecombinacion
    {
        public articulobase articulobase { get; set; }
        public int atributoID { get; set; }
        public int empresaID { get; set; }
        public decimal valorID { get; set; }
        public long articulobasevarianteID { get; set; }
        public int id { get; set; }
    }

    /// <summary>
    /// Values are fixed explicitly starting at 0, so an int such as estado casts directly: 0 gives
    /// Inactivo and 3 gives DadoDeBaja, and the default of an int casts to Inactivo.
    /// </summary>
    public enum atfEstadoLibroDepreciaActivo
    {
        Inactivo = 0,
        Activo = 1,
        Depreciado = 2,
        DadoDeBaja = 3
    }

    /// <summary>
    /// Numbering starts at 1, so casting 0 (the default of an int or of this enum) names no member
    /// and Enum.IsDefined returns false for it.
    /// </summary>
    public enum atfMetodoDeprecia
    {
        LineaRecta = 1,
        SaldosDecrecientes = 2,
        SumaDigitos = 3,
        FactorConsumo = 4
    }

    public partial class atfactivo
    {
        public long id { get; set; }
        public string codigo { get; set; }
        public string nombre { get; set; }
        public string atfactivopadre { get; set; }
        public bool esactivoprincipal { get; set; }
        /// <summary>
        /// Non-nullable long, so it reads 0 on a new instance until set, alongside the
        /// esactivoprincipal flag.
        /// </summary>
        public long activoprincipalID { get; set; }
    }

    public partial class atfctasperfilcontab
    {
    }

    public partial class atffactorconsumo
    {
        public int id { get; set; }
        public string nombre { get; set; }
        public string codigo { get; set; }
    }

    public partial class atfgrupoactivo
    {
        public string nombre { get; set; }
        public int id { get; set; }
        public string codigo { get; set; }
        public string tipoactivo { get; set; }
    }

    public partial class atfitfactorconsumo
    {
        public long factorconsumoID { get; set; }
        /// <summary>
        /// Non-nullable, so an unset fechahasta reads as DateTime.MinValue rather than null.
        /// </summary>
        public DateTime fechahasta { get; set; }
        public int id { get; set; }
        public decimal cantidad { get; set; }
        /// <summary>
        /// Decimal, so factor and cantidad keep values such as 0.1 exactly, with no binary
        /// rounding.
        /// </summary>
        public decimal factor { get; set; }
    }

    public partial class atflibrodeprecia
    {
        public int id { get; set; }
        public string nombre { get; set; }
        public string codigo { get; set; }
        public string metododeprecia { get; set; }
    }

    public partial class atflibrodepreciaactivo
    {
        public long activoID { get; set; }
        public int librodepreciaID { get; set; }
        public int id { get; set; }
        public string activado { get; set; }
        /// <summary>
        /// An int that can be cast to atfMetodoDeprecia; since that enum starts at 1, a default
        /// value of 0 matches no member.
        /// </summary>
        public int metododeprecia { get; set; }
        public DateTime fechaadquisicion { get; set; }
        /// <summary>
        /// These amounts, along with consumoestimado, vidautil and periodosdeprecia, are typed
        /// string, so any arithmetic must parse them first and handle null or non-numeric text.
        /// </summary>
        public string vrprecioadquisicion { get; set; }
        public string vrotroscostos { get; set; }
        public string vrcostodesmantela { get; set; }
        public string vrvalormerma { get; set; }
        public string vrsalvamento { get; set; }
        public string consumoestimado { get; set; }
        /// <summary>
        /// Non-nullable DateTime, so a row without a removal date reads as DateTime.MinValue rather
        /// than null.
        /// </summary>
        public DateTime fechabaja { get; set; }
        public string vidautil { get; set; }
        public string periodosdeprecia { get; set; }
        /// <summary>
        /// An int that can be cast to atfEstadoLibroDepreciaActivo, for example 2 to Depreciado.
        /// </summary>
        public int estado { get; set; }
    }

    public partial class atfperfilcontab
    {
        public string nombre { get; set; }
        public int id { get; set; }
        public string codigo { get; set; }
    }

    public partial class atfubicacionactivo
    {
        public string nombre { get; set; }
        public int id { get; set; }
        public string codigo { get; set; }
    }

    public partial class attachareachild
    {
        public int attachdocumentID { get; set; }
        public bool deleted { get; set; }
    }

    public partial class attachdependencia
    {
        public int ITTRANID { get; set; }
        public string tipoitran { get; set; }
        /// <summary>
        /// Nullable decimal, so a missing value (null) stays distinct from 0.
        /// </summary>
        public decimal? VALORVERIFICADOR { get; set; }
    }

    public partial class attachdocument
    {
        public int id { get; set; }
        public bool deleted { get; set; }
        public int documentoID { get; set; }
        public bool origenmobile { get; set; }
        public int formaarchivoID { get; set; }
        public int filestatuscode { get; set; }
        public string NomArchivo { get; set; }
    }

    public partial class barrio
    {
        public string codigo { get; set; }
        public string nombre { get; set; }
        public string ciudadID { get; set; }
        public bool inactivo { get; set; }
    }

    public partial class bodega
    {
        /// <summary>
        /// An int key next to the areadatos object property, whose own id is also an int; the two
        /// are separate properties on this class.
        /// </summary>
        public int areadatosID { get; set; }
        public bool inactiva { get; set; }
        public areadatos areadatos { get; set; }
        public int empresaID { get; set; }
        public bool pideadjunto { get; set; }
        public string nombre { get; set; }
        public string codigo { get; set; }
        /// <summary>
        /// A string, unlike the int areadatosID, while bodega2 is typed bodega, so a row can
        /// reference another row of the same class.
        /// </summary>
        public string bodegapadre { get; set; }
        public bodega bodega2 { get; set; }
    }
}
