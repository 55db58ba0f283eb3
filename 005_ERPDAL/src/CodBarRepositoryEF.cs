using ERP.Entities.Results.Article;
using System.Linq;
using System.Collections.Generic;
using ERP.Entities;
using ERP.DAL.Repositories;
using Microsoft.EntityFrameworkCore;

namespace ERP.DAL
{
    public class CodBarRepositoryEF : RepositoryEF<codbar>
    {
        public CodBarRepositoryEF(UnitOfWorkEF uow) : base(uow) { }

        public List<CodBarResult> GetCodBarResults(string codigoID = null, string codbarID = null)
        {
            var s = new System.Text.StringBuilder();
            var lisPars = new List<object>();
            s.Append(@"SELECT q.id,
										q.presentacionID, 
										q.codbarra,  
										q.articuloID, 
										q.cantidad, 
                                        articulo.detalle as nomarticulo,
                                        pre.nombrepres
									  FROM codbar q INNER JOIN articulo ON q.articuloID=articulo.codigo 
										left join dbo.presentacion pre on pre.id=q.presentacionID
									  WHERE 0=0
									 ");
            if (codbarID != null)
            {
                codbarID = codbarID.Replace(' ', '%');
                s.Append(" AND q.codbarra like @p" + lisPars.Count);
                lisPars.Add("%" + codbarID + "%");
            }
            if (codigoID != null)
            {
                s.Append(" AND q.articuloID = @p"+ lisPars.Count);
                lisPars.Add(codigoID);
            }
            s.Append(" Order By q.codbarra");
            return DC.Set<CodBarResult>().FromSqlRaw(s.ToString(), lisPars.ToArray()).ToList();
        }

        /// <summary>
        /// Obtiene un código de barras de acuerdo al id del artículo y el nombre de la presentación
        /// </summary>
        /// <param name="artID">Id del artículo</param>
        /// <param name="nombrePresArticulo">El nombre de la presentación del artículo</param>
        /// <param name="nombrePresentacionParaBarra">La presentación de la etiqueta de barra</param>
        /// <returns>El código de barra</returns>
        public codbar GetCodBar(string artID, string nombrePresArticulo, string nombrePresentacionParaBarra)
        {
            var presID = UOW.ArticuloRepo.GetPresentacionIdArticulo(
                artID,
                nombrePresArticulo,
                nombrePresentacionParaBarra);
            return this.GetCodBar(artID, presID);
        }

        /// <summary>
        /// Obtiene un código de barras por artículo y por presentación
        /// </summary>
        public codbar GetCodBar(string artID, int? presID)
        {
            return DC.codbar.Where(cb => cb.articuloID == artID
                            && cb.presentacionID == presID)
                        .FirstOrDefault();
        }

        private IQueryable<codbar> GetIncludesSearchedCodbar()
        {
            return DC.codbar.Include(t => t.articulo.articulobase.articulobasepadre).Include(t => t.presentacion);
        }

        /// <summary>
        /// Carga los objetos necesarios para el DTO SearchResult correspondiente al código de barras
        /// </summary>
        /// <param name="codbarID"></param>
        public void LoadIncludesSearchedCodBar(int codbarID)
        {
            if (codbarID == 0)
                return;

            GetIncludesSearchedCodbar().Where(t => t.id == codbarID).Load();
        }
    }
}
