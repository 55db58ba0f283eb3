/*
 * Builds and runs queries over tarete and tarica rows, filtering them by tax class, retention type
 * and active flag. The private queryable builders hold the filters. The list methods run those
 * filters at once, while the Future variants defer them through Z.EntityFramework.Plus so they can
 * go to the database in one batch with other pending futures. Other methods return projected
 * search results, check a row's class and type, and pick the tarete that matches the current
 * enterprise's autocreeID.
 */
using ERP.Constants;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.DTO.Taxes;
using ERP.Entities.Results.Taxes;
using Microsoft.EntityFrameworkCore;
using System;
using System.Collections.Generic;
using System.Linq;
using Z.EntityFramework.Plus;

namespace ERP.DAL
{
    public class TareteRepositoryEF : RepositoryEF<tarete>
    {
        public TareteRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }


        /// <summary>
        /// Returns true only when claseimpuesto is set and both it and tiporetencion equal the
        /// given enum values; a null claseimpuesto returns false before any comparison.
        /// </summary>
        public bool EsClaseImpuesto(tarete taret, ClaseImpuestoEnum _ClaseImpuesto,TipoImpuesto _TipoImpuesto)
        {
            if (taret.claseimpuesto == null) { return false; }
            if (taret.claseimpuesto == (int)_ClaseImpuesto && taret.tiporetencion == (int)_TipoImpuesto) { return true; }
            return false;
        }


        /// <summary>
        /// The active test keeps only active rows when UsarSoloActivo is true. When it is false it
        /// keeps every row, because inactive rows then satisfy activo == false.
        /// </summary>
        private IQueryable<tarete> GetTareteListQueryable(TipoImpuesto? TipoRete = null, ClaseImpuestoEnum _ClaseImpuesto=ClaseImpuestoEnum.Retefuente, bool UsarSoloActivo = true)
        {
            IQueryable<tarete> query = DC.tarete.AsQueryable();
            // Retefuente, ReteIVA and Ambas each filter on their own class value, so Ambas matches
            // rows stored with the Ambas code rather than rows of either class. Any other value
            // filters on claseimpuesto -1.
            switch (_ClaseImpuesto)
            {
                case ClaseImpuestoEnum.Retefuente:
                    query = DC.tarete.Where(p => p.claseimpuesto == (int)_ClaseImpuesto && (p.activo || p.activo == UsarSoloActivo));
                    break;
                case ClaseImpuestoEnum.ReteIVA:
                    query = DC.tarete.Where(p => p.claseimpuesto == (int)_ClaseImpuesto && (p.activo || p.activo == UsarSoloActivo));
                    break;

                case ClaseImpuestoEnum.Ambas:
                    query = DC.tarete.Where(p => p.claseimpuesto == (int)_ClaseImpuesto && (p.activo || p.activo == UsarSoloActivo));
                    break;
                default:
                    query = DC.tarete.Where(p => p.claseimpuesto == -1);
                    break;
            }

            if (TipoRete != null)
            {
                // Only iva and retefuente narrow by tiporetencion; a null TipoRete leaves every
                // retention type.
                switch (TipoRete)
                {
                    case TipoImpuesto.iva:
                        query = query.Where(q => q.tiporetencion == (int?)TipoImpuesto.iva);
                        break;
                    case TipoImpuesto.retefuente:
                        query = query.Where(q => q.tiporetencion == (int?)TipoImpuesto.retefuente);
                        break;
                }
            }
            return query;
        }
        /// <summary>
        /// Always uses the default UsarSoloActivo of true, so only active rows are returned.
        /// </summary>
        public List<tarete> GetTareteList(TipoImpuesto? TipoRete = null, ClaseImpuestoEnum _ClaseImpuesto = ClaseImpuestoEnum.Retefuente)
        {
            var query = this.GetTareteListQueryable(TipoRete, _ClaseImpuesto);
            List<tarete> result = new List<tarete>();
            if (query == null) return result;
            return query.ToList();
        }

        /// <summary>
        /// Future() queues the query. It runs, together with the others queued on the same context,
        /// when this or another pending future is first enumerated.
        /// </summary>
        public QueryFutureEnumerable<tarete> GetTareteListFuture(TipoImpuesto? TipoRete = null, ClaseImpuestoEnum _ClaseImpuesto = ClaseImpuestoEnum.Retefuente, bool UsarSoloActivos = true)
        {
            var query = this.GetTareteListQueryable(TipoRete, _ClaseImpuesto, UsarSoloActivos);
            if (query == null) return null;
            return query.Future();
        }
        /// <summary>
        /// With a null TipoRete the unfiltered tarica set is returned, so the active filter applies
        /// only when a retention type is given.
        /// </summary>
        private IQueryable<tarica> GetTaricaListQueryable(TipoImpuesto? TipoRete = null, bool UsarSoloActivo=true)
        {
            IQueryable<tarica> query = DC.tarica.AsQueryable();

            if (TipoRete != null)
            {
                switch (TipoRete)
                {
                    case TipoImpuesto.iva:
                        query = DC.tarica.Where(p => p.tiporetencion == (int?)TipoImpuesto.iva && (p.activo || p.activo==UsarSoloActivo));
                        break;
                    case TipoImpuesto.retefuente:
                        query = DC.tarica.Where(p => p.tiporetencion == (int?)TipoImpuesto.retefuente && (p.activo || p.activo==UsarSoloActivo)); 
                        break;
                }
            }
            return query;
        }
        public List<tarica> GetTaricaList(TipoImpuesto? TipoRete = null)
        {
            var query = this.GetTaricaListQueryable(TipoRete);
            List<tarica> result = new List<tarica>();
            if (query == null)
                return result;
            result = query.ToList();
            return result;
        }

        public QueryFutureEnumerable<tarica> GetTaricaListFuture(TipoImpuesto? TipoRete = null, bool UsarSoloActivos=true)
        {
            var query = this.GetTaricaListQueryable(TipoRete, UsarSoloActivos);
            List<tarica> result = new List<tarica>();
            if (query == null)
                return null;
            return query.Future();
        }

        public List<TareteResult> GetTareteResults(string? palabrabusc = null, string ?codigoID = null, string? clase = null, string? tiporete = null)
        {
            IQueryable<tarete> query = DC.tarete.OrderBy(t => t.nombre);
            // codigoID takes precedence: when it is set, the search word is ignored.
            if (codigoID != null)
            {
                query = query.Where(q => q.codigo == codigoID);
            }
            else if (!string.IsNullOrEmpty(palabrabusc))
            {
                query = query.Where(q => q.nombre.Contains(palabrabusc) | q.codigo.Contains(palabrabusc));
            }
            if (clase != null)
            {
                // Both strings must hold integers for Convert.ToInt32, e.g. clase "2" keeps rows
                // whose claseimpuesto is 2.
                query = query.Where(q => q.claseimpuesto == Convert.ToInt32(clase));
            }
            if (tiporete != null)
            {
                query = query.Where(q => q.tiporetencion == Convert.ToInt32(tiporete));
            }
            var taretes = query.Select(q => new TareteResult()
            {
                codigo = q.codigo,
                nombre = q.nombre,
                cuentaID = q.cuentaID,
                claseimpuesto = q.claseimpuesto
            }).ToList();
            foreach (var tar in taretes)
            {
                // The class name is looked up for each row in memory; a null claseimpuesto matches
                // no dictionary key.
                tar.nomclaseimpuesto = ConstantsHelper.GetDiccionario<ClaseImpuestoEnum>().Where(imp => tar.claseimpuesto != null && (int)imp.Key == tar.claseimpuesto).FirstOrDefault().Value;

            }
            return taretes;
        }

        public List<TaReteSearchDTO> GetTareteSearchDTOs(List<string> taretesUsadasDoc=null)
        {
            var query = DC.tarete.OrderBy(t => t.nombre);

            // A null list becomes empty so that the Contains test below has a list to check.
            if (taretesUsadasDoc == null)
                taretesUsadasDoc = new List<string>();
            // A row passes when its codigo is non-null or appears in taretesUsadasDoc.
            return query.Where(q => q.codigo != null | taretesUsadasDoc.Contains(q.codigo)).Select(q => new TaReteSearchDTO()
            {
                codigo = q.codigo,
                nombre = q.nombre,
                porcentaje = q.porcentaje,
                baseminima = q.baseminima,
                claseimpuesto = q.claseimpuesto,
                cuentaID = q.cuentaID,
            }).ToList(); ;
        }

        public tarete ReteCreeEmpresa()
        {
            // Single throws unless exactly one empresa row has the current transaction's
            // enterprise id.
            var query=DC.empresa.Where(emp=>emp.id== DC.CurrentTransactionEnterpriseID).Select(emp => new
            {
                perjur = emp.perjuridica,
                autocreeID = emp.autocreeID,
                agenret = emp.agenret
            }).Single();
            // Only when both perjuridica and agenret are true is the tarete with codigo equal to
            // autocreeID looked up. SingleOrDefault gives null when none matches and throws when
            // there are duplicates.
            if (query.perjur && query.agenret)
            {
                var autocreein = query.autocreeID;
                return DC.tarete.Where(tar => tar.codigo == autocreein).SingleOrDefault();
            }
            return null;
        }
    }
}
