using ERP.Entities;
using ERP.DAL.Repositories;
using System.Collections.Generic;
using System.Linq;

namespace ERP.DAL
{
    /// <summary>
    /// Repositorio para la entidad Presentacion
    /// </summary>
    public class PresentacionRepositoryEF : RepositoryEF<presentacion>
    {
        /// <summary>
        /// Instancia un objeto de tipo Repositorio para la entidad Presentacion
        /// </summary>
        /// <param name="uow">Db Context de la aplicación</param>
        public PresentacionRepositoryEF(UnitOfWorkEF uow) : base(uow) { }

        /// <summary>
        /// Obtiene el factor correspondiente a la presentación
        /// </summary>
        /// <param name="PresentaID">Id de la presentación</param>
        public int ObtenerFactorPresentacion(int? PresentaID)
        {
            if (PresentaID == null)
                return 1;
            return DC.presentacion.Where(p => p.id == PresentaID)
                        .Select(p => p.factor)
                        .Single();
        }

        /// <summary>
        /// Devuelve el factor de la presentacion, 
        /// si es nulo devuelve 1
        /// </summary>
        /// <param name="Presentacion"></param>
        public static int ObtenerFactorPresentacion(presentacion Presentacion)
        {
            if (Presentacion != null)
                return Presentacion.factor;
            return 1;
        }

        /// <summary>
        /// Obtiene el nombre de la presentacion correspondiente al artículo ingresado. 
        /// Si no ha sido especificada ninguna presentacion, usa el nombre de la unidad del artículo
        /// </summary>
        /// <param name="articulo">Artículo que se desea consultar</param>
        /// <param name="Presentacion">Presentación seleccionada</param>
        /// <returns>Nombre de la presentación</returns>
        public static string ObtenerNombrePres(articulo articulo, presentacion Presentacion)
        {
            //en caso de esta vacía la presentación, se pone el nombrepres del artículo que siempre trae un valor
            if (Presentacion != null)
                return Presentacion.nombrepres;
            else if (articulo != null)
                return articulo.nombrepres ?? "(UNIDAD)";
            return "(UNIDAD)";
        }

        /// <summary>
        /// Obtiene el nombre de la presentación correspondiente al artículo ingresado.
        /// </summary>
        /// <param name="art">Artículo que se desea consultar</param>
        /// <param name="Presentacion">Presentación seleccionada</param>
        /// <returns>Nombre de la presentación</returns>
        public static string ObtenerPresentacionItem(articulo art, presentacion Presentacion)
        {
            if (Presentacion == null)
                return art.nombrepres;
            return Presentacion.nombrepres;
        }

        /// <summary>
        /// Obtiene todas las presentaciones asociadas a este artículo
        /// </summary>
        /// <param name="art"></param>
        public ICollection<presentacion> ObtenerPresentacionesArticulo(articulo art)
        {
            var res = art.presentaciones.ToList();
            return res;
        }
    }
}
