using ERP.DAL.Core;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results;
using System;
using System.Collections.Generic;
using System.Linq;

namespace ERP.DAL
{
    public class FideProgramaRepositoryEF : RepositoryEF<fideprograma>
    {
        public FideProgramaRepositoryEF(UnitOfWorkEF uow) : base(uow) { }



        public List<FideProgramaSearchResult> SearchProgramaFidelizacion(string palabrabusqueda = null)
        {


            var queryprograma = DC.fideprograma
                                    .Select(i => i); //Se usa una proyeccion para no traer la tabla fideprograma como ObjectSet

            if (!string.IsNullOrEmpty(palabrabusqueda))
            {
                queryprograma = queryprograma.Where(q => q.nombre.Contains(palabrabusqueda) |
                                                        q.codigo.Contains(palabrabusqueda));
            }

            //Proyección para devolver la información necesaria del reporte y no toda la tabla
            List<FideProgramaSearchResult> programasReporteResult = queryprograma.Select(q => new FideProgramaSearchResult
            {
                id = q.id,
                codigo = q.codigo,
                nombre = q.nombre
            }).ToList();

            return programasReporteResult;
        }

    }
}
