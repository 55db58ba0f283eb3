/*
 * Manages the grupo tree, in which each group names its parent by codigo in grupopadre. Upward
 * chains come from GetJerarqGrupos, which walks parent links from a group to the root.
 * GetAllWithHierarchy, SetJerarqIds, GetJerarqIds and GetJerarqNoms build on that walk to fill
 * JerarqIds or build a name path. Downward sets come from two recursive walks: one follows each
 * group's grupos collection, the other queries the database level by level. The search and list
 * methods project groups into result types inside the query.
 */
using ERP.Entities;
using ERP.Entities.Results;
using ERP.Entities.Results.Article;
using ERP.Entities.Results.Reports;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using Binapps.Common.Data.Core;
using Binapps.Common.Data.Core.Repositories;
using System.Linq.Expressions;
using ERP.DAL.Repositories;
using Microsoft.EntityFrameworkCore;

namespace ERP.DAL
{
    /// <summary>
    /// Repositorio para la entidad Grupo
    /// </summary>
    public class GrupoRepositoryEF : RepositoryEF<grupo>, IGrupoRepository
    {
        /// <summary>
        /// Instancia un objeto de tipo Repositorio para la entidad Grupo
        /// </summary>
        /// <param name="uow">Db Context de la aplicación</param>
        public GrupoRepositoryEF(UnitOfWorkEF uow) : base(uow) { }

        /// <summary>
        /// Devuelve todos los grupos con la jerarquía
        /// </summary>
        public async Task<List<grupo>> GetAllWithHierarchy(List<string> gruposIDs = null)
        {
            // With no codes given, every group is loaded; otherwise only the listed codes are
            // loaded. Ancestors outside that list are then resolved through the loaded parent
            // reference instead of the list.
            var q = new List<grupo>();
            if (gruposIDs == null || !gruposIDs.Any())
                q = await UOW.GrupoRepo.GetQuery().ToListAsync();
            else
                q = await UOW.GrupoRepo.GetQuery(t => gruposIDs.Contains(t.codigo)).ToListAsync();

            // Each group gets its chain with itself first and the root last: C under B under A
            // gives JerarqIds [C, B, A].
            foreach (var item in q)
            {
                var ids = new List<string>();
                foreach (var g in this.GetJerarqGrupos(item, q))
                {
                    ids.Add(g.codigo);
                }
                item.JerarqIds = ids;
            }
            return q;
        }

        public List<string> GetJerarqIds(grupo grupo)
        {
            var lis = new List<string>();
            foreach (var g in this.GetJerarqGrupos(grupo))
            {
                lis.Add(g.codigo);
            }
            return lis;
        }

        /// <summary>
        /// Calcula la jerarquía de los ids y los retorna
        /// </summary>
        /// <param name="grupos"></param>
        /// <returns>Retorna todos los ids</returns>
        public List<string> SetJerarqIds(List<grupo> grupos)
        {
            // Every group is loaded once so that parent lookups in GetJerarqGrupos come from this
            // list rather than from one query per level.
            var todos = GetQuery().ToList();
            var todosIds = new List<string>();

            foreach (var item in grupos)
            {
                var ids = new List<string>();
                foreach (var g in this.GetJerarqGrupos(item, todos))
                {
                    ids.Add(g.codigo);
                }
                todosIds.AddRange(ids);
                item.JerarqIds = ids;
            }
            // Codes shared by several chains are kept once: chains [C, B, A] and [D, B, A] return
            // C, B, A and D.
            return todosIds.Distinct().ToList();
        }

        /// <summary>
        /// Retorna todos los grupos correspondiente a la jerarquía del grupo
        /// </summary>
        /// <param name="grupo"></param>
        /// <param name="gruposTodo"></param>
        public List<grupo> GetJerarqGrupos(grupo grupo, List<grupo> gruposTodo = null)
        {
            List<grupo> lis = new List<grupo>();
            lis.Add(grupo);
            // The starting group's parent reference is loaded explicitly, so the walk also works
            // when the group was fetched without that navigation.
            var referencegrupo_grupopadre = DC.Entry(grupo)
                .Reference(t => t.grupo_grupopadre);
            if (!referencegrupo_grupopadre.IsLoaded)
            {
                referencegrupo_grupopadre.Load();
            }

            var grupHijo = grupo.grupo_grupopadre;
            while (grupHijo != null)
            {
                lis.Add(grupHijo);
                // Each ancestor's parent reference is loaded, then replaced by the matching group
                // in gruposTodo when that list is given. SingleOrDefault throws if the list holds
                // two groups with the same codigo. Without gruposTodo, the parent comes from
                // GetById.
                var reference = DC.Entry(grupHijo).Reference(t => t.grupo_grupopadre);
                if (!reference.IsLoaded)
                    reference.Load();
                grupHijo.grupo_grupopadre = gruposTodo != null ?
                    gruposTodo.SingleOrDefault(t => t.codigo == grupHijo.grupopadre) ?? grupHijo.grupo_grupopadre : GetById(grupHijo.grupopadre);
                // The walk stops at the first group whose parent resolves to null.
                grupHijo = grupHijo.grupo_grupopadre;
            }
            return lis;
        }

        /// <summary>
        /// Devuelve la Id del grupo y todos los hijos recursivamente
        /// </summary>
        /// <param name="grupo"></param>
        public List<string> GetHijosIds(grupo grupo)
        {
            var lis = new List<string>();
            GethijosIdsRecur(lis, grupo);
            return lis;
        }

        /// <summary>
        /// This is a preorder walk: a group's code is added before its children's codes, and the
        /// children come from each group's grupos collection.
        /// </summary>
        private void GethijosIdsRecur(List<string> lis, grupo g)
        {
            lis.Add(g.codigo);
            foreach (var item in g.grupos)
            {
                GethijosIdsRecur(lis, item);
            }
        }

        /// <summary>
        /// Obtiene la jerarquía de nombres del grupo y sus precedentes por orden
        /// ej: abuelo / padre / hijo
        /// </summary>
        /// <param name="grupo"></param>
        public string GetJerarqNoms(grupo grupo)
        {
            string nomGrupos = string.Empty;
            foreach (var item in GetJerarqGrupos(grupo))
            {
                // The first group in the chain is the group itself, so the text starts from its
                // ToString. Each ancestor is then prepended, giving abuelo / padre / hijo.
                if (item == grupo)
                {
                    nomGrupos = grupo.ToString();
                }
                else
                {
                    nomGrupos = item.nombre + " / " + nomGrupos;
                }
            }
            return nomGrupos;
        }

        /// <summary>
        /// Retorna los grupos, filtrados por código si se indica
        /// </summary>
        /// <param name="searchText"></param>
        public async Task<List<SearchGrupoResult>> SearchGrupoResults(string searchText = null)
        {
            var q = DC.grupo.Select(m => m);
            // A null or empty searchText returns every group; otherwise codigo must match exactly,
            // not as a substring.
            if (!string.IsNullOrEmpty(searchText))
            {
                q = q.Where(q => q.codigo == searchText);
            }
            return await q.Select(q => new SearchGrupoResult() { Codigo = q.codigo, Nombre = q.nombre })
                .ToListAsync();
        }

        /// <summary>
        /// Retorna todos los grupos con su código, nombre y grupo padre
        /// </summary>
        public List<GrupoResult> GetGruposResults()
        {
            List<GrupoResult> lis = DC.grupo.Select(g => g).Select(q => new GrupoResult() { codigo = q.codigo, nombre = q.nombre, grupopadre = q.grupopadre}).ToList();
            return lis;
        }

        public List<string> GetHijosMultiplesIds(List<GrupoResult> grupoIDs, List<grupo> grupos)
        {
            var lis = new List<string>();
            var grIds = grupoIDs.Select(g => g.codigo);
            // Requested codes that are missing from grupos are dropped here.
            var lisres = grupos.Where(gr => grIds.Contains(gr.codigo)).Select(gr => new GrupoResult() { codigo = gr.codigo, nombre = gr.nombre, grupopadre = gr.grupopadre}).ToList();
            
            GethijosMultiplesIdsRecur(lis, lisres, grupos);

            return lis;
        }

        private void GethijosMultiplesIdsRecur(List<string> lis, List<GrupoResult> gs, List<grupo> grupos)
        {
            foreach (var g in gs)
            {
                lis.Add(g.codigo);
                // Children are queried from the database for each group, one query per node. A
                // code appears more than once when one requested group lies below another.
                var lisresult = DC.grupo.Where(gr => gr.grupopadre == g.codigo).Select(gr => new GrupoResult() { codigo = gr.codigo, nombre = gr.nombre, grupopadre = gr.grupopadre }).ToList();
                GethijosMultiplesIdsRecur(lis, lisresult, grupos);
            }
        }
    }
}
