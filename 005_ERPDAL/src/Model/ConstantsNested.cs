namespace ERP.Constants
{
    public static partial class TablasERP
    {
        /// <summary>Tabla de la que se deriva un artículo (artículo simple, maestro de variantes o variante).</summary>
        public enum TablaERP
        {
            Articulo = 1,
            ArticuloMaestro = 2,
            ArticuloVariante = 3
        }
    }

    public static partial class TiposArticuloArticuloBase
    {
        public enum TipoArticuloArticuloBase
        {
            Articulo = 1,
            Servicio = 2
        }
    }
}

namespace ERP.Constants
{
    /// <summary>Fechas límite para las búsquedas sin rango.</summary>
    public static class DateTimeFormats
    {
        public static readonly DateTime DateFromMinimum = new DateTime(1900, 1, 1);

        public static readonly DateTime DateToMaximum = new DateTime(9999, 12, 31);
    }

    /// <summary>
    /// Estado de un documento o de sus ítems: se guarda como código (el número en texto) en el documento y como número en los ítems;
    /// el SQL de los repositorios compara documento.estado con números (p. ej. estado NOT IN(69)).
    /// </summary>
    public sealed class EstadoDocumento
    {
        private static readonly List<EstadoDocumento> Todos = new();

        public static readonly EstadoDocumento COM = new("1", 1);
        public static readonly EstadoDocumento Verificado = new("2", 2);
        public static readonly EstadoDocumento Cerrado = new("3", 3);

        private EstadoDocumento(string codigo, short valor)
        {
            Codigo = codigo;
            Valor = valor;
            Todos.Add(this);
        }

        public string Codigo { get; }

        public short Valor { get; }

        public override string ToString() => Codigo;

        public static implicit operator string(EstadoDocumento estado) => estado?.Codigo;

        public static explicit operator int(EstadoDocumento estado) => estado.Valor;

        public static explicit operator short(EstadoDocumento estado) => estado.Valor;

        public static explicit operator EstadoDocumento(int valor) => Todos.SingleOrDefault(e => e.Valor == valor);

        public static explicit operator EstadoDocumento(string codigo) => Todos.SingleOrDefault(e => e.Codigo == codigo);
    }
}

namespace ERP.Constants.CRM
{
    /// <summary>Estados de una incidencia; el grupo da el orden en que se listan.</summary>
    public static class EstadosIncidencia
    {
        public static readonly Constante Abierta = new("A", "Abierta") { Grupo = "1" };
        public static readonly Constante EnProceso = new("P", "En proceso") { Grupo = "2" };
        public static readonly Constante Cerrada = new("C", "Cerrada") { Grupo = "3" };

        public static readonly ConstantesColeccion<Constante> Coleccion = new() { Abierta, EnProceso, Cerrada };
    }

    public static class ResolucionIncidencia
    {
        public static readonly Constante Resuelta = new("R", "Resuelta");
        public static readonly Constante NoResuelta = new("N", "No resuelta");

        public static readonly ConstantesColeccion<Constante> Coleccion = new() { Resuelta, NoResuelta };
    }
}

namespace ERP.Constants
{
    /// <summary>Clases de comprobante con su efecto en el inventario y las aplicaciones que las usan.</summary>
    public static class ClasesComprobante
    {
        public static readonly ClaseComprobante FacturaDeVenta = new("FV", "Factura de venta") { Afectainventario = -1, Aplicaciones = "ERP,POS,Movil" };
        public static readonly ClaseComprobante NotaDebitoVenta = new("NotaDebitoVenta", "Nota débito en venta") { Aplicaciones = "ERP" };
        public static readonly ClaseComprobante DevolucionesEnVenta = new("DevolucionesEnVenta", "Devolución en venta") { Afectainventario = 1, Aplicaciones = "ERP,POS" };
        public static readonly ClaseComprobante FacturaServiciosMensuales = new("FacturaServiciosMensuales", "Factura de servicios mensuales") { Aplicaciones = "ERP" };
        public static readonly ClaseComprobante FacturaPOS = new("FacturaPOS", "Factura POS") { Afectainventario = -1, Aplicaciones = "POS" };
        public static readonly ClaseComprobante ReciboDeCaja = new("RC", "Recibo de caja") { Aplicaciones = "ERP,POS,Movil" };
        public static readonly ClaseComprobante Pedido = new("PV", "Pedido de venta") { Aplicaciones = "ERP,Movil" };

        public static readonly ConstantesColeccion<ClaseComprobante> Coleccion = new() { FacturaDeVenta, NotaDebitoVenta, DevolucionesEnVenta, FacturaServiciosMensuales, FacturaPOS, ReciboDeCaja, Pedido };

        /// <summary>Clases de los documentos de venta.</summary>
        public static readonly List<string> GrupoVentas = new() { FacturaDeVenta.Codigo, NotaDebitoVenta.Codigo, DevolucionesEnVenta.Codigo, FacturaServiciosMensuales.Codigo, FacturaPOS.Codigo };

        /// <summary>Clases de los pedidos de venta.</summary>
        public static readonly List<string> GrupoPedidosVenta = new() { Pedido.Codigo };
    }
}
