// Entidades del ERP: una clase por tabla de dbo, con las columnas y navegaciones que usa la capa de datos.
using System;
using System.Collections.Generic;

namespace ERP.Entities
{
    public partial class razonventa
    {
    }

    public partial class refarchivo
    {
    }

    public partial class refarchivoadjunto
    {
    }

    public partial class regla
    {
        /// <summary>
        /// The scope keys of a rule (clienteID, vendedorID, grupovendID, grupoterID, tipodocID,
        /// tipodocgrupoID) are separate strings, so one rule can carry several of them at once, and
        /// each can be left unset on its own.
        /// </summary>
        public string clienteID { get; set; }
        public string vendedorID { get; set; }
        public string grupovendID { get; set; }
        public string grupoterID { get; set; }
        /// <summary>
        /// grupoter here and grupovendedor further down both have type grupoter, so their target
        /// type alone does not tell which of grupoterID and grupovendID each navigation follows.
        /// </summary>
        public grupoter grupoter { get; set; }
        public string tipodocID { get; set; }
        public string tipodocgrupoID { get; set; }
        public tipodocgrupo tipodocgrupo { get; set; }
        public grupoter grupovendedor { get; set; }
        public tipodoc tipodoc { get; set; }
        public int niveldetalle { get; set; }
    }

    public partial class reglaart
    {
        /// <summary>
        /// metaID is nullable, so a rule item can name no meta at all; the meta navigation beside
        /// it holds the loaded row when there is one.
        /// </summary>
        public int? metaID { get; set; }
        public meta meta { get; set; }
        /// <summary>
        /// excluir is a nullable bool with three states (true, false, null), so any test on it has
        /// to decide how null is treated, for example excluir == true treats null as false.
        /// </summary>
        public bool? excluir { get; set; }
        /// <summary>
        /// grupoID, lineaID, marcaID, articuloID and proveedorID are independent strings, and
        /// nothing in this class requires exactly one of them to be filled.
        /// </summary>
        public string grupoID { get; set; }
        public string lineaID { get; set; }
        public string marcaID { get; set; }
        public string articuloID { get; set; }
        public string proveedorID { get; set; }
    }

    public partial class reglapuntos
    {
    }

    public partial class resulcomi
    {
        /// <summary>
        /// terceroID is a string, the same type as tercero.id, so it can hold that key directly
        /// next to the tercero navigation.
        /// </summary>
        public string terceroID { get; set; }
        /// <summary>
        /// fechafin and fechaini are non-nullable DateTime values, so neither date can be stored as
        /// missing.
        /// </summary>
        public DateTime fechafin { get; set; }
        public DateTime fechaini { get; set; }
        public tercero tercero { get; set; }
    }

    public partial class resulcomidet
    {
    }

    public partial class retecodigo
    {
        public int clase { get; set; }
    }

    public partial class retededucmensual
    {
        public string terceroID { get; set; }
        public bool inactivo { get; set; }
    }

    public partial class retencionminima
    {
        public int id { get; set; }
    }

    public partial class retepoliticaaplica
    {
        public tercero tercero { get; set; }
        public int id { get; set; }
        public string terceroID { get; set; }
        /// <summary>
        /// procedimiento is free text, and both fechainicio and fechafin are non-nullable, so every
        /// row of this class holds two concrete dates.
        /// </summary>
        public string procedimiento { get; set; }
        public DateTime fechainicio { get; set; }
        public DateTime fechafin { get; set; }
    }

    public partial class reteporcefijo
    {
        public int id { get; set; }
    }

    public partial class reteresultado
    {
        public int documentID { get; set; }
        public string terceroID { get; set; }
        public DateTime fecha { get; set; }
        public int claseretecodigoid { get; set; }
        public int contratoID { get; set; }
        public string detalle { get; set; }
        public int id { get; set; }
        /// <summary>
        /// valor is a decimal, so amounts keep exact base-ten cents with no binary rounding.
        /// </summary>
        public decimal valor { get; set; }
        /// <summary>
        /// orden is a decimal rather than an int, so it can hold a fractional position such as 1.5
        /// between 1 and 2, which an int could not.
        /// </summary>
        public decimal orden { get; set; }
    }

    public partial class revelacion
    {
        public int empresaID { get; set; }
        public string tipo { get; set; }
        public string nombre { get; set; }
        /// <summary>
        /// codigo is the only nullable column in this class, so a row can have no code while
        /// empresaID, documentoID and id always hold an int.
        /// </summary>
        public int? codigo { get; set; }
        public int id { get; set; }
        public bool inactivo { get; set; }
        public string nota { get; set; }
        public int documentoID { get; set; }
    }

    public partial class riesgo
    {
    }

    public partial class rl_localizacion_centrocosto
    {
        public string centrocostoID { get; set; }
        public int localizacionID { get; set; }
    }

    public partial class rptdef
    {
        public string infbase { get; set; }
        public int id { get; set; }
        public int empresaID { get; set; }
        public string grupo { get; set; }
        public string nombre { get; set; }
        public string aliasx { get; set; }
        /// <summary>
        /// tipodocID is an int, the same type as tipodoc.id, and sits beside the tipodoc navigation
        /// of that type.
        /// </summary>
        public int tipodocID { get; set; }
        public string definicion { get; set; }
        public string predet { get; set; }
        public tipodoc tipodoc { get; set; }
    }

    public partial class rutaentrega
    {
    }

    public partial class rutaven
    {
        public string nombre { get; set; }
        public int id { get; set; }
        public string vendedorID { get; set; }
        public tercero tercero { get; set; }
    }

    public partial class rutavendet
    {
        public int id { get; set; }
        public int rutavenID { get; set; }
        /// <summary>
        /// diasemana is a short, the same underlying type as the FrecuenciaDiaSemana enum, so a
        /// cast converts it in either direction: 3 becomes Miercoles.
        /// </summary>
        public short diasemana { get; set; }
        public int orden { get; set; }
        public tercero tercero { get; set; }
        public rutaven rutaven { get; set; }
        public string clienteID { get; set; }
        /// <summary>
        /// diames and frecuencia are free text, while semana and cada below are ints; this class
        /// holds no rule that ties them together.
        /// </summary>
        public string diames { get; set; }
        public string tipoprogramacion { get; set; }
        public DateTime fechainicio { get; set; }
        public DateTime fechafin { get; set; }
        public string frecuencia { get; set; }
        public int semana { get; set; }
        public int cada { get; set; }
        /// <summary>
        /// The seven flags lun to dom are independent bools, so one row can mark several weekdays
        /// at once, for example lun, mie and vie all true, unlike the single diasemana value.
        /// </summary>
        public bool lun { get; set; }
        public bool mar { get; set; }
        public bool mie { get; set; }
        public bool jue { get; set; }
        public bool vie { get; set; }
        public bool sab { get; set; }
        public bool dom { get; set; }
    }

    public partial class rutavenprogramacion
    {
        public int rutavendetID { get; set; }
        public DateTime fechainicio { get; set; }
        /// <summary>
        /// fechafin is nullable while fechainicio is not, so a row can have a start date with no
        /// end date; reading fechafin.Value while it is null throws InvalidOperationException.
        /// </summary>
        public DateTime? fechafin { get; set; }
        public rutavendet rutavendet { get; set; }
        public int id { get; set; }
        /// <summary>
        /// orden is a string here but an int in rutavendet, so ordering by it compares text: "10"
        /// sorts before "9".
        /// </summary>
        public string orden { get; set; }
    }

    public partial class rutavenvigencia
    {
        public rutaven rutaven { get; set; }
        /// <summary>
        /// Both dates are non-nullable here, unlike rutavenprogramacion, where the end date may be
        /// null.
        /// </summary>
        public DateTime fechainicio { get; set; }
        public DateTime fechafin { get; set; }
    }

    public partial class saldos
    {
    }

    public partial class scriptcambiosdb
    {
        public licversionaplicacion licversionaplicacion { get; set; }
        /// <summary>
        /// versiondb is nullable, so a script row can carry no database version number.
        /// </summary>
        public int? versiondb { get; set; }
    }

    public partial class segincidencia
    {
        public int usuarioID { get; set; }
        public int incidenciaID { get; set; }
        public DateTime fechacreo { get; set; }
        public string comentario { get; set; }
        public int id { get; set; }
    }

    public partial class seguimientoruta
    {
        public DateTime fechahora { get; set; }
        /// <summary>
        /// vendedorID and terceroID are strings like tercero.id, while rutavenprogramacionID is an
        /// int like rutavenprogramacion.id.
        /// </summary>
        public string vendedorID { get; set; }
        public string terceroID { get; set; }
        public int rutavenprogramacionID { get; set; }
        public string tipo { get; set; }
        public string numero { get; set; }
        public string geocoordenada { get; set; }
        public bool extraruta { get; set; }
        public string observacion { get; set; }
        public int empresaID { get; set; }
        /// <summary>
        /// geocoordenadarv is kept apart from geocoordenada, so each row can store two separate
        /// coordinate strings.
        /// </summary>
        public string geocoordenadarv { get; set; }
        public string origen { get; set; }
    }

    public partial class separado
    {
    }

    public partial class solicitudaprobacionconfiguracion
    {
    }

    public partial class solicitudaprobacionoperacion
    {
        /// <summary>
        /// estado and tipooperacion are plain ints with no enum type, and the two users below are
        /// strings rather than the int usuario.id, so this class names users by text.
        /// </summary>
        public int estado { get; set; }
        public int id { get; set; }
        public int tipooperacion { get; set; }
        public string operacion { get; set; }
        public string usuarioautoriza { get; set; }
        public string usuariosolicita { get; set; }
    }

    public partial class sucursal
    {
        public string nombre { get; set; }
    }
}
