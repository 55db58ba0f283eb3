/*
 * Reads and deletes price rows for articles and works out the unit price to charge for an article,
 * presentation and price list. Each public ObtenerPrecio overload turns a presentation given as a
 * name or an id into a nullable presentation id. It then hands off to a private overload of the
 * same shape, which picks the price. One pair queries the database context DC directly; the other
 * works on an article and price list the caller has already loaded. Price lookup falls back from a
 * restricted or zero price to the list's substitute list, and then to a master article's base-list
 * price.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;

using ERP.Entities;
using ERP.DAL.Repositories;

namespace ERP.DAL
{
    public class PrecioRepositoryEF : RepositoryEF<precio>
    {
        public PrecioRepositoryEF(UnitOfWorkEF uow) : base(uow) { }

        #region Brutos

        /// <summary>
        /// Maps one price row into a PrecioResult, converting valor and valormiva to decimal.
        /// precioID must match exactly one row, because SingleOrDefault throws when several rows
        /// match.
        /// </summary>
        public Entities.Results.Sales.Prices.PrecioResult GetByIDResult(int precioID)
        {
            precio pve = DC.precio.SingleOrDefault(pre => pre.id == precioID);
            return new Entities.Results.Sales.Prices.PrecioResult()
            {
                id = pve.id,
                articuloID = pve.articuloID,
                fcreo = pve.fcreo,
                fupdate = pve.fupdate,
                listprecioID = pve.listprecioID,
                presentacionID = pve.presentacionID,
                putilidadauto = pve.putilidadauto,
                putilidadauto2 = pve.putilidadauto2,
                espos = pve.espos,
                valor = Convert.ToDecimal(pve.valor),
                valormivaincl = Convert.ToDecimal(pve.valormiva)
            };
        }



        #endregion


        #region Eliminar a nivel logico

        /// <summary>
        /// Deletes a price row together with its paired row: the one with the same article,
        /// presentation and price list whose espos flag is the opposite. Both removals are saved in
        /// a single SaveChanges call.
        /// </summary>
        public void EliminarPrecioFusionado(object id)
        {
            try
            {
                int IDI = Convert.ToInt32(id);
                var ent = DC.precio.SingleOrDefault(tar => tar.id == IDI);
                // The explicit both-null terms let rows with no presentation or no price list pair
                // with each other. The pair is searched only when the first row exists, and
                // SingleOrDefault throws if more than one row qualifies.
                var ent2 = ent == null ? null : DC.precio.SingleOrDefault(ent2 => ent2.id != ent.id & ent2.articuloID == ent.articuloID & (ent2.presentacionID == ent.presentacionID | (ent2.presentacionID == null & ent.presentacionID == null)) & (ent2.listprecioID.Equals(ent.listprecioID) | (ent2.listprecioID == null & ent.listprecioID == null)) & ent2.espos != ent.espos);

                // Either row may be missing, and only the rows found are removed. SaveChanges
                // still runs when neither row was found.
                if (ent != null) Remove(ent);
                if (ent2 != null) Remove(ent2);
                DC.SaveChanges();
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        #endregion

        /// <summary>
        /// Lists the non-POS prices of one article for an article search, limited to lists that are
        /// shared (comun) or belong to areadatosID. The join on listprecioID drops price rows whose
        /// list has no matching codigo.
        /// </summary>
        public List<Entities.Results.Sales.Prices.PrecioBuscArtResult> GetPreciosBuscArtResults(string articuloID, int areadatosID)
        {
            return (from pre in DC.precio
                    join LPRE in DC.listprecio on pre.listprecioID equals LPRE.codigo
                    where pre.espos == false && pre.articuloID == articuloID
                    && (LPRE.comun || LPRE.areadatosID == areadatosID)
                    select new
                    {
                        pre,
                        LPRE
                    }).
                    Select(p => new Entities.Results.Sales.Prices.PrecioBuscArtResult()
                    {
                        articuloID = p.pre.articuloID,
                        nomlistprecio = p.LPRE != null ? p.LPRE.nombre : null,
                        restric = p.pre.restric,
                        valor = p.pre.valor,
                        valormiva = p.pre.valormiva
                    }).ToList();
        }

        /// <summary>
        /// Resolves _Presentacion before pricing. A non-empty string other than the article's own
        /// presentation name is looked up by name, and an int is used as the id. Anything else,
        /// including the article's own name or an unmatched name, leaves the id null, which selects
        /// prices with no presentation.
        /// </summary>
        public decimal ObtenerPrecio(string articuloID, bool listaPos, string _ListaPrecioID, object _Presentacion, decimal cantidad = 0, string articulomaestroID = null)
        {
            int? Presentacion = null;
            // The left join via DefaultIfEmpty yields one row with null presentation fields for an
            // article that has no presentations, so First below still finds the article's name. An
            // unknown articuloID leaves the list empty, and First throws.
            var artNomPres = (from art in DC.articulo
                              from pres in art.presentaciones.DefaultIfEmpty()
                              where art.codigo == articuloID
                              select new
                              {
                                  artnombrepres = art.nombrepres,
                                  presentacionID = (int?)pres.id,
                                  factor = (int?)pres.factor,
                                  nombrepres = pres.nombrepres
                              }).ToList();
            string nPresArt = artNomPres.First().artnombrepres;
            if (_Presentacion is string && !string.IsNullOrEmpty(Convert.ToString(_Presentacion)) && (string)_Presentacion != nPresArt)
            {
                var pesResFil = artNomPres.Where(pres => pres.nombrepres == (string)_Presentacion).FirstOrDefault();
                Presentacion = (pesResFil != null ? pesResFil.presentacionID : null);
            }
            else
            {
                if (_Presentacion is int?)
                    Presentacion = (int?)_Presentacion;
            }
            return ObtenerPrecio(articuloID, listaPos, _ListaPrecioID, Presentacion, cantidad, articulomaestroID);
        }

        /// <summary>
        /// Returns the price of articuloID in list ListaPrecioID_ for the given presentation, or 0
        /// when none applies; listaPos chooses valormiva over valor. Example: list L1 has restric
        /// set and substitute list L2, where the article costs 0. If the master article has 40 in a
        /// base list, 40 is returned.
        /// </summary>
        private decimal ObtenerPrecio(string articuloID, bool listaPos, string ListaPrecioID_, int? presentacionID, decimal cantidad = 0, string articulomaestroID = null)
        {
            decimal valorArt = 0;

            // Loads in one query every non-POS price for the article and its master, along with
            // each list's base flag and substitute list id. The fallbacks below then filter in
            // memory without further queries.
            var precios = (from pre in DC.precio
                           where (
                                   (pre.articuloID == articuloID || pre.articuloID == articulomaestroID)
                                   && pre.espos == false
                                 )
                           select new
                           {
                               articuloID = pre.articuloID,
                               restric = pre.restric,
                               valor = pre.valor,
                               valormiva = pre.valormiva,
                               esprebase = pre.listprecio.esprebase,
                               listprecioID = pre.listprecioID,
                               presentacionID = pre.presentacionID,
                               listpresustID = pre.listprecio.listpresustID
                           }).ToList();

            if (precios.Any())
            {
                var preciosEnum = precios.Select(p => p);
                // Nullable Equals makes a null presentationID match only rows with no
                // presentation, so base-unit and presentation prices are not mixed.
                preciosEnum = preciosEnum.Where(p => p.presentacionID.Equals(presentacionID));

                var varPrecio = preciosEnum.Where(p => p.articuloID == articuloID && p.listprecioID == ListaPrecioID_).FirstOrDefault();


                // When the article has no row of its own in the requested list, the result is 0,
                // and neither the substitute list nor the master article is consulted.
                if (varPrecio != null)
                {
                    decimal Valor = listaPos ? varPrecio.valormiva : varPrecio.valor;

                    if (varPrecio.restric | (Valor == 0))
                    {
                        string listpresustituID = varPrecio.listpresustID;
                        if (!string.IsNullOrEmpty(Convert.ToString(listpresustituID)))
                        {
                            varPrecio = preciosEnum.Where(p => p.articuloID == articuloID && p.listprecioID == listpresustituID).FirstOrDefault();

                            valorArt = varPrecio != null ? Convert.ToDecimal(listaPos ? varPrecio.valormiva : varPrecio.valor) : 0;
                        }
                        else
                        {
                            valorArt = 0;
                        }
                        // The master fallback runs when the substitute list yields 0 and also when
                        // there is no substitute list. It ignores the requested list and takes the
                        // first base-list price of the master in the same presentation.
                        if (valorArt == 0 && !string.IsNullOrEmpty(articulomaestroID))
                        {
                            varPrecio = preciosEnum.Where(p => p.articuloID == articulomaestroID && p.esprebase).FirstOrDefault();

                            if (varPrecio != null)
                            {
                                valorArt = Convert.ToDecimal(listaPos ? varPrecio.valormiva : varPrecio.valor);
                            }
                        }
                    }
                    else
                    {
                        valorArt = Convert.ToDecimal(Valor);
                    }
                }
            }
            return valorArt;
        }

        /// <summary>
        /// Resolves the presentation with the same rules as the string overload, but from the
        /// article entity's presentaciones collection, so no query is made.
        /// </summary>
        public decimal ObtenerPrecio(articulo art, List<precio> precios, bool listaPos, string _ListaPrecioID, object _Presentacion, decimal cantidad = 0m, string articulomaestroID = null)
        {
            int? presentacionID = null;
            string nombrepresart = art.nombrepres;
            if (_Presentacion is string && !string.IsNullOrEmpty(Convert.ToString(_Presentacion)) && Convert.ToString(_Presentacion) != nombrepresart)
            {
                var preResFil = art.presentaciones.Where(pres => pres.nombrepres == (string)_Presentacion).FirstOrDefault();

                presentacionID = preResFil == null ? null : preResFil.id;
            }
            else
            {
                if (_Presentacion is int?)
                {
                    presentacionID = (int?)_Presentacion;
                }
            }
            return ObtenerPrecio(art, precios, listaPos, _ListaPrecioID, presentacionID, cantidad, articulomaestroID);
        }
        /// <summary>
        /// Applies the same selection rules as the query-based private overload to the caller's
        /// price list. The substitute list id and the base flag are read through each price's
        /// listprecio navigation property.
        /// </summary>
        private decimal ObtenerPrecio(articulo art, List<precio> preciosOrig, bool listaPos, string ListaPrecioID_, int? presentacionID, decimal cantidad = 0, string articulomaestroID = null)
        {
            decimal valorArt = 0;
            // Narrows a copy of the caller's list to non-POS prices of this article or its master;
            // the caller's list is left unchanged.
            List<precio> precios = (from pre in preciosOrig
                                    where (
                                            (pre.articuloID == art.codigo || pre.articuloID == articulomaestroID)
                                            && pre.espos == false
                                          )
                                    select pre).ToList();

            if (precios.Any())
            {
                IEnumerable<precio> preciosEnum = precios.Select(p => p);
                preciosEnum = preciosEnum.Where(p => p.presentacionID.Equals(presentacionID));

                var varPrecio = preciosEnum.Where(p => p.articuloID == art.codigo & p.listprecioID == ListaPrecioID_).FirstOrDefault();

                if (varPrecio != null)
                {
                    decimal Valor = listaPos ? varPrecio.valormiva : varPrecio.valor;

                    if (varPrecio.restric | (Valor == 0))
                    {
                        // A price whose listprecio is not loaded is treated as having no
                        // substitute list.
                        string listpresustituID = varPrecio.listprecio != null ? varPrecio.listprecio.listpresustID : null;
                        if (!string.IsNullOrEmpty(Convert.ToString(listpresustituID)))
                        {
                            varPrecio = preciosEnum.Where(p => p.articuloID == art.codigo & p.listprecioID == listpresustituID).FirstOrDefault();

                            valorArt = varPrecio != null ? Convert.ToDecimal(listaPos ? varPrecio.valormiva : varPrecio.valor) : 0;
                        }
                        else
                        {
                            valorArt = 0;
                        }
                        if (valorArt == 0 && !string.IsNullOrEmpty(articulomaestroID))
                        {
                            varPrecio = preciosEnum.Where(p => p.articuloID == articulomaestroID & p.articuloID == articulomaestroID & p.listprecio.esprebase).FirstOrDefault();

                            if (varPrecio != null)
                            {
                                valorArt = Convert.ToDecimal(listaPos ? varPrecio.valormiva : varPrecio.valor);
                            }
                        }
                    }
                    else
                    {
                        valorArt = Convert.ToDecimal(Valor);
                    }
                }
            }
            return valorArt;
        }
    }
}
