namespace ERP.Entities
{
    /// <summary>Estado de sincronización de un registro en la base local (POS / móvil).</summary>
    public enum LocalState : short
    {
        Sincronizado = 0,
        Nuevo = 1,
        Modificado = 2,
        Eliminado = 3
    }

    /// <summary>Estado del proceso de sistema (contabilización, costeo...) de un documento.</summary>
    public enum EstadoProcesoSistema : short
    {
        Pendiente = 0,
        EnProceso = 1,
        Terminado = 2,
        Error = 3
    }

    /// <summary>Día de la semana de una visita de ruta (1 = lunes).</summary>
    public enum FrecuenciaDiaSemana : short
    {
        Lunes = 1,
        Martes = 2,
        Miercoles = 3,
        Jueves = 4,
        Viernes = 5,
        Sabado = 6,
        Domingo = 7
    }

    /// <summary>Clase de meta comercial.</summary>
    public enum ClaseMeta
    {
        Ventas = 1,
        Recaudo = 2,
        Unidades = 3
    }

    /// <summary>Dimensión por la que se fija una meta.</summary>
    public enum DimensionMeta
    {
        Vendedor = 1,
        Cliente = 2,
        Articulo = 3,
        Grupo = 4,
        Linea = 5,
        Marca = 6
    }
}

namespace ERP.Lic
{
    /// <summary>Aplicaciones del ERP (las clases de comprobante dicen en cuáles se usan).</summary>
    public enum Applications
    {
        ERP,
        POS,
        Movil
    }
}
