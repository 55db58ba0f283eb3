/*
 * Lists projects ordered by name as ProyectosResult objects, filtering either by exact code or by
 * a search word over name and code.
 */
using System;
using System.Collections.Generic;
using ERP.DAL.Core;
using ERP.DAL.Repositories;
using ERP.Entities;
using System.Linq;
using ERP.Entities.Results.Projects;

namespace ERP.DAL
{
    public class ProyectoRepositoryEF : RepositoryEF<proyecto>
    {
        public ProyectoRepositoryEF(UnitOfWorkEF uow) : base(uow) { }

        public List<ProyectosResult> GetProyectosResults(string palabrabusc = null, string codigoID = null) 
        {

                  IQueryable<ERP.Entities.proyecto> queryproyecto = DC.proyecto
                                .OrderBy(t => t.nombre);

                            // codigoID wins over palabrabusc: any non-null value, even an empty
                            // string, filters by exact code and the search word is ignored.
                            if (codigoID != null)
                            {
                                queryproyecto = queryproyecto.Where(q => q.codigo == codigoID);
                            }
                            else if (!string.IsNullOrEmpty(palabrabusc))
                            {
                                // The single | joins both Contains conditions, so a project
                                // matches if either its name or its code holds the word; with
                                // neither argument, all projects are returned.
                                queryproyecto = queryproyecto.Where(q => q.nombre.Contains(palabrabusc) |
                                            q.codigo.Contains(palabrabusc));
                            }

            return queryproyecto.Select(q => new ProyectosResult
                    {
                        id = q.id,
                        codigo = q.codigo,
                        nombre = q.nombre,
                        areadatosID = q.areadatosID,
                        empresaID=q.empresaID
                    }).ToList();
        }
    }
}
