/*
 * Reads document classifications for lists and pick-lists, and builds the next file code for a
 * classification. GetclasifidocsResults pairs each classification with its business process and
 * adds a catch-all entry. GetCodigoarchivo joins the classification code to a counter taken from
 * the highest numeric suffix of the files already stored under it.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using ERP.DAL.Repositories;
using Entities = ERP.Entities;

namespace ERP.DAL
{
    public class ClasifiDocRepositoryEF : RepositoryEF<Entities.clasifidoc>
    {
        public ClasifiDocRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        public List<Entities.clasifidoc> Getclasifidocs()
        {
            return DC.clasifidoc
                .OrderBy(clasi => clasi.nombre)
                .Select(q => q).ToList();
        }

        public List<Entities.Results.DocumentManagament.ClasifiDocResult> GetclasifidocsResults(List<int> clasifidocsID = null)
        {
            var results = from clasi in DC.clasifidoc
                          orderby clasi.procenegocio.nombre, clasi.nombre
                          join proc in DC.procenegocio on clasi.procenegocioID equals proc.id into clasi_proc
                          select new { clasi = clasi, proc = clasi_proc.SingleOrDefault() };

            if(clasifidocsID != null)
            {
                results = results.Where(q => clasifidocsID.Contains(q.clasi.id));
            }

            var res = results.Select(q => new Entities.Results.DocumentManagament.ClasifiDocResult()
            {
                id = q.clasi.id,
                codigo = q.clasi.codigo,
                nombre = q.clasi.nombre,
                nomprocenegocio = q.proc.nombre
            }).ToList();


            // This row with id -1 stands for all classifications; the final sort by nombre runs in
            // memory and replaces the query's order.
            res.Add(new Entities.Results.DocumentManagament.ClasifiDocResult()
            {
                id = -1,
                codigo = "-1",
                nombre = "(Todos)",
                nomprocenegocio = null
            });

            return res.OrderBy(f => f.nombre).ToList();
        }

        public string GetCodigoarchivo(int clasifidocID)
        {
            var incremento = 1;

            // Example: if the highest suffix is 007 the counter becomes 8 and the code ends in
            // 008; with no matching files it is 0+1, giving 001.
            var numarchivos = (DC.ExecuteDbCommandScalar<decimal?>(@"SELECT CAST(MAX(right(codigo,3)) as decimal) FROM gd.archivo WHERE clasifidocid=@p0 and isnumeric(right(codigo,3))=1 ", new object[] { clasifidocID }) ?? 0m) + incremento;

            var codigo = DC.clasifidoc.Where(cl => cl.id == clasifidocID).Select(cl => cl.codigo).SingleOrDefault() + numarchivos.ToString().PadLeft(3, '0');

            return codigo;
        }
    }
}
