using ERP.DAL.Repositories;
using ERP.DAL.Utils;
using ERP.Entities;
using ERP.Entities.Results.Locale;
using ERP.Integration.Dtos;
using ERP.Lic.BindingEF;
using Microsoft.Data.SqlClient;
using Microsoft.EntityFrameworkCore;
using System.Data;
using System.Linq;
using System;
using System.Collections.Generic;
using System.Text;
using System.Threading.Tasks;

namespace ERP.DAL;

public class CiudadRepositoryEF : RepositoryEF<ciudad>
{
    public CiudadRepositoryEF(UnitOfWorkEF uow)
        : base(uow)
    {
    }

    public List<CiudadResult> GetCiudadResults(string? palabrabusqueda = null, string? ciudadID = null, bool todos=false)
    {
        if (string.IsNullOrEmpty(palabrabusqueda) && ciudadID == null && !todos)
        {
            return new List<CiudadResult>();
        }

        var sqlFinal = new StringBuilder();
        var parms = new List<object>();
        bool swWhereAlreadyRun = false;

        // seleccionada always comes back as bit 0, so every CiudadResult starts unselected.
        sqlFinal.Append(@"SELECT CAST(0 as bit) seleccionada, c.codigo, c.nombre, c.dptoID, dpto.nombre nomDpto
                                FROM ciudad c INNER JOIN dpto ON c.dptoID=dpto.codigo
                                    ");

        if (ciudadID != null)
        {
            sqlFinal.Append($" AND c.codigo=@p{parms.Count} ");
            parms.Add(ciudadID);
            swWhereAlreadyRun = true;
        }

        if (todos && string.IsNullOrEmpty(palabrabusqueda) && ciudadID == null)
        {
            sqlFinal.Append($" AND c.ciudadID IS NULL ");
            sqlFinal.Append(" Order By c.nombre ");
            swWhereAlreadyRun = true;
        }


        if (swWhereAlreadyRun)
        {
            return DC.Set<CiudadResult>().FromSqlRaw(sqlFinal.ToString(), parms.ToArray()).ToList();
        }

        if (!string.IsNullOrEmpty(palabrabusqueda))
        {
            // Both LIKE placeholders use the same index, read before the pattern is added, so one
            // value serves both code and name.
            palabrabusqueda = palabrabusqueda.Replace(' ', '%');
            sqlFinal.Append($@" AND (c.codigo like @p{parms.Count} OR c.nombre like @p{parms.Count})
                                        AND c.ciudadID IS NULL
                                        ");

            parms.Add('%' + palabrabusqueda + '%');

            sqlFinal.Append(" ORDER BY c.nombre ");
        }

        return DC.Set<CiudadResult>().FromSqlRaw(sqlFinal.ToString(), parms.ToArray()).ToList();
    }


    public List<CorregimientoResult> GetCorregimientoResults(string? palabrabusqueda = null, string? ciudadID = null, bool todos = false)
    {
        if (string.IsNullOrEmpty(palabrabusqueda) && ciudadID == null && !todos)
        {
            return new List<CorregimientoResult>();
        }

        var sqlFinal = new StringBuilder();
        var parms = new List<object>();
        bool swWhereAlreadyRun = false;

        // The self-join matches each row's ciudadID to the codigo of its parent ciudad, whose name
        // comes back as nomCiudad. Rows without a parent are dropped by the inner join.
        sqlFinal.Append(@"SELECT c.codigo, c.nombre, c.ciudadID, ciudad2.nombre nomCiudad
                                FROM ciudad c INNER JOIN ciudad ciudad2 ON c.ciudadID=ciudad2.codigo
                                              
                                    ");

        if (ciudadID != null)
        {
            sqlFinal.Append($" AND c.codigo=@p{parms.Count} ");
            parms.Add(ciudadID);
            swWhereAlreadyRun = true;
        }

        if (todos)
        {
            sqlFinal.Append(" AND c.ciudadID IS NOT NULL ");
            sqlFinal.Append(" ORDER BY c.nombre ");
            swWhereAlreadyRun = true;
        }


        if (swWhereAlreadyRun)
        {
            return DC.Set<CorregimientoResult>().FromSqlRaw(sqlFinal.ToString(), parms.ToArray()).ToList();
        }

        if (!string.IsNullOrEmpty(palabrabusqueda))
        {
            palabrabusqueda = palabrabusqueda.Replace(' ', '%');
            sqlFinal.Append($@" AND (c.codigo like @p{parms.Count} OR c.nombre like @p{parms.Count})
                                        AND c.ciudadID IS NOT NULL
                                        ");

            parms.Add('%' + palabrabusqueda + '%');

            sqlFinal.Append(" ORDER BY c.nombre ");
        }

        return DC.Set<CorregimientoResult>().FromSqlRaw(sqlFinal.ToString(), parms.ToArray()).ToList();
    }

    public Task<City> GetIntegrationCity(string codigo)
    {
        // SingleOrDefaultAsync yields null when no city has the code and throws when more than one
        // row matches. With a null or empty code no filter is applied, so it would see every city.
        return GetIntegrationCityQuery(codigo).SingleOrDefaultAsync();
    }

    public Task<List<City>> GetIntegrationCities()
    {
        return GetIntegrationCityQuery().ToListAsync();
    }

    private IQueryable<City> GetIntegrationCityQuery(string? codigo = null)
    {
        var query = GetQuery().Include(t => t.dpto).AsQueryable();

        // A null or empty code leaves the query unfiltered, which is how GetIntegrationCities
        // lists every city.
        if (!string.IsNullOrEmpty(codigo))
        {
            query = query.Where(q => q.codigo == codigo);
        }

        // The projection is part of the query, so only these ciudad and dpto columns are read.
        // Dpto is filled from the navigation rather than from a separate lookup.
        return query
            .Select(q => new City() { Codigo = q.codigo, DptoID = q.dptoID, Dpto = new StateRegion() { Codigo = q.dpto.codigo, Nombre = q.dpto.nombre, PaisID = q.dpto.paisID }, Id = q.id, Inactiva = q.inactiva, Nombre = q.nombre });
    }
}
