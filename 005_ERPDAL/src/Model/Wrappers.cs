namespace ERP.DAL.Factory
{
    /// <summary>Envoltorio de una entidad para proyectarla en consultas (q.t).</summary>
    public class nx<T>
    {
        public nx()
        {
        }

        public nx(T t)
        {
            this.t = t;
        }

        public T t { get; set; }
    }
}

namespace ERP.Entities
{
    /// <summary>Par usuario/datos de un permiso.</summary>
    public class ks<TKey, TValue>
    {
        public TKey usuarioID { get; set; }

        public TValue datos { get; set; }
    }
}
