using System;
using System.Linq;
using System.Linq.Expressions;
using ERP.DAL.Core;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results;
using Z.EntityFramework.Plus;

namespace ERP.DAL;

public partial class AreaDatosRepositoryEF : RepositoryEF<areadatos>
{
    public AreaDatosRepositoryEF(UnitOfWorkEF uow) : base(uow)
    {
    }

    public List<AreaDatosResult> GetAreadatosResults(int? areadatosID = null,
       int? areadatosExcluID = null, bool? esNif = false, bool OmitirRestricciones = false)
    {
        return GetAreaDatosQueryResult(areadatosID, areadatosExcluID, esNif, OmitirRestricciones).ToList();
    }

    public QueryFutureEnumerable<AreaDatosResult> GetAreadatosResultsFuture(int? areadatosID = null,
        int? areadatosExcluID = null, bool? esNif = false, bool OmitirRestricciones = false)
    {
        return GetAreaDatosQueryResult(areadatosID, areadatosExcluID, esNif, OmitirRestricciones).Future();
    }

    public List<AreaDatosResult> GetAreadatosCompletoResults(int? areadatosID_ = null)
    {
        return GetAreaDatosQueryResult(areadatosID_, null, false, true).ToList();
    }

    /// <summary>
    /// Áreas de datos de la empresa actual; salvo que se omitan, limitadas a las permitidas al usuario.
    /// </summary>
    private IQueryable<AreaDatosResult> GetAreaDatosQueryResult(int? areadatosID, int? areadatosExcluID, bool? esNif, bool OmitirRestricciones)
    {
        var query = DC.areadatos.Where(ad => ad.empresaID == DC.CurrentTransactionEnterpriseID);
        if (areadatosID != null)
            query = query.Where(ad => ad.id == areadatosID);
        if (areadatosExcluID != null)
            query = query.Where(ad => ad.id != areadatosExcluID);
        if (esNif != null)
            query = query.Where(ad => ad.esnif == esNif);
        if (!OmitirRestricciones && DC.AllowedDataAreasForCurrentUser.Count > 0)
        {
            var permitidas = DC.AllowedDataAreasForCurrentUser;
            query = query.Where(ad => permitidas.Contains(ad.id));
        }
        return query.OrderBy(ad => ad.nombre).Select(ad => new AreaDatosResult
        {
            id = ad.id,
            nombre = ad.nombre,
            esnif = ad.esnif,
            padreID = ad.padreID,
            empresaID = ad.empresaID
        });
    }

    public static int GetAreadatosniifID(ERPContext DC, int? areadatosbaseID)
    {
        // NOTA: Se está omitiendo la ejecución de la lógica de restricciones de areadatos.getid_, ésto puede ser un esfuerzo práctico

        if (areadatosbaseID == null)
        {
            throw new ArgumentNullException(nameof(areadatosbaseID), "No se estableció el parametro de area de datos base");
        }

        int? areadatosniifID = 0;

        // NOTA: La sección "BASE AREADATOS" busca aplicar una lógica según la Path de la pantalla, sin embargo, para la parte de NIIF, no estará aplicando

        // NOTE: La sección "Obtener ID según Restricciones del Área de Datos" no está aplicada.

        // Se contempla la sumatoria completa del AreaDatos
        var resq = DC.areadatos.Select(ad => ad).ToList();

        var subq_niif = resq.Where(ad => ad.esnif);

        bool esNif = subq_niif.Any(t => t.id == areadatosbaseID && t.esnif);

        if (esNif)
        {
            return areadatosbaseID.GetValueOrDefault();
        }

        areadatosniifID = resq.Where(ad => ad.padreID == areadatosbaseID)
                                             .Select(ad => (int?)ad.id)
                                             .SingleOrDefault();

        if (areadatosniifID == null)
        {
            throw new ApplicationException($"No se definió la extensión NIIF para el area de datos '{areadatosbaseID}'");
        }
        else return areadatosniifID.GetValueOrDefault();
    }
}
