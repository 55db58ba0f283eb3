using Microsoft.EntityFrameworkCore;
using Microsoft.EntityFrameworkCore.Infrastructure;

namespace ERP.DAL.Core.Abstractions
{
    /// <summary>Da la cadena de conexión de la empresa (tenant) de la petición en curso.</summary>
    public interface ITenantProvider
    {
        string GetConnectionString();
    }
}

namespace ERP.DAL.Core
{
    /// <summary>
    /// Clave de la caché de modelos de EF: un modelo por tipo de contexto y por variante (POS local, integración AX).
    /// </summary>
    public class ERPModelCacheKeyFactory : IModelCacheKeyFactory
    {
        public object Create(DbContext context, bool designTime)
            => context is ERPContext erp
                ? (context.GetType(), erp.ModelForLocalPOS, erp.ModelForAX, designTime)
                : (context.GetType(), designTime);
    }
}
