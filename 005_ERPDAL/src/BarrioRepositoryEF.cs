using ERP.DAL.Repositories;
using ERP.DAL.Utils;
using ERP.Entities;
using ERP.Entities.Results;
using ERP.Entities.Results.Locale;
using ERP.Lic.BindingEF;
using Microsoft.Data.SqlClient;
using Microsoft.EntityFrameworkCore;
using System.Linq;
using System;
using System.Collections.Generic;
using System.Text;

namespace ERP.DAL;

public class BarrioRepositoryEF : RepositoryEF<barrio>
{
    public BarrioRepositoryEF(UnitOfWorkEF uow)
        : base(uow)
    {
    }

    public List<BarrioResult> GetBarrioResults(string? palabrabusqueda = null, string barrioID = null, bool todos = false)
    {
        if (string.IsNullOrEmpty(palabrabusqueda) && barrioID == null && !todos)
        {
            return new List<BarrioResult>();
        }

        var sqlFinal = new StringBuilder();
        var parms = new List<object>();
        bool swWhereAlreadyRun = false;

        sqlFinal.Append(@"SELECT b.codigo, b.nombre, b.ciudadID, ciudad.nombre as nomCiudad, b.inactivo
                                  FROM barrio b LEFT JOIN ciudad ON b.ciudadID=ciudad.codigo
                                  WHERE 0=0
                                 ");

        if (barrioID != null)
        {
            // The placeholder is named from the list size before the value is added, so the first
            // is @p0 and lines up with parms[0] when FromSqlRaw binds the array.
            sqlFinal.Append($" AND b.codigo=@p{parms.Count} ");
            parms.Add(barrioID);
            swWhereAlreadyRun = true;
        }

        if (todos)
        {
            sqlFinal.Append($" AND b.ciudadID IS NOT NULL ");

            sqlFinal.Append($" ORDER BY b.nombre ");
            swWhereAlreadyRun = true;
        }


        if (swWhereAlreadyRun)
        {
            return DC.Set<BarrioResult>().FromSqlRaw(sqlFinal.ToString(), parms.ToArray()).ToList();
        }

        if (!string.IsNullOrEmpty(palabrabusqueda))
        {
            // Spaces become wildcards, so "san luis" becomes "%san%luis%" and matches codes or
            // names holding "san" followed later by "luis".
            palabrabusqueda = palabrabusqueda.Replace(' ', '%');
            sqlFinal.Append($" AND (b.codigo like @p{parms.Count} or b.nombre like @p{parms.Count}) AND b.ciudadID IS NOT NULL ");

            parms.Add('%' + palabrabusqueda + '%');
        }

        return DC.Set<BarrioResult>().FromSqlRaw(sqlFinal.ToString(), parms.ToArray()).ToList();
    }
}
