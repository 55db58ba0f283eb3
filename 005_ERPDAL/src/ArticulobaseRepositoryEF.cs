/*
 * Reads and builds articulobase rows through an Entity Framework context and unit of work, where
 * each row can point to a parent row through articulobasepadreID. Lookups either return tracked
 * entities with the parent reference loaded by name, or project rows into lightweight result
 * objects. Builder methods set codigo, both type fields to 1 and the parent ID on new objects
 * without saving them. CrearArticuloSbaseVariantes also adds its rows to the context and saves
 * them, and CrearArticuloBasePredet inserts a row with raw SQL.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using ERP.Entities.Results.Article;
using ERP.Entities.Database;
using Fennetix.Common.Core;


namespace ERP.DAL
{
    public class ArticulobaseRepositoryEF : RepositoryEF<ERP.Entities.articulobase>, IArticulobaseRepository
    {
        public ArticulobaseRepositoryEF(UnitOfWorkEF UoW) : base(UoW)
        {
        }

        public async Task<articulobase> GetWithRelationsByIdAsync(long id)
        {
            var artbase = await UOW.ArticuloBaseRepo.GetByIdAsync(id);
            // The generic lookup returns the entity alone, so this explicit load fills the
            // navigation named "articulobasepadre" on the same tracked instance before it is
            // returned.
            await UOW.DC.Entry(artbase).Reference("articulobasepadre").LoadAsync();
            
            return artbase;
        }

        public articulobase GetWithRelationsById(long id)
        {
            var artbase = UOW.ArticuloBaseRepo.GetById(id);
            // Same as the async version, loading the parent reference synchronously.
            UOW.DC.Entry(artbase).Reference("articulobasepadre").Load();

            return artbase;
        }


        /// <summary>
        /// Changes and returns the instance it receives; nothing is added to the context or saved
        /// here.
        /// </summary>
        public articulobase GetNuevoArticuloVariante(articulobase artbasenuevo, int articulobasepadreID)
        {
            artbasenuevo.tipoproducto = 1;
            artbasenuevo.relacioninstanciatipo = 1;
            artbasenuevo.articulobasepadreID = articulobasepadreID;
            return artbasenuevo;
        }

        public List<ArticulobaseBusquedaResult> GetResultBusquedaPor(string palabrabusqueda, int articulobasemaestroID)
        {

            // A null or empty palabrabusqueda turns off the text filter, so every child of the
            // given parent is returned. Otherwise a row matches when the word is a substring of
            // either codigo or nombrebusqueda.
            return DC.articulobase.Where(t => t.articulobasepadreID == articulobasemaestroID
                && (string.IsNullOrEmpty(palabrabusqueda) || t.codigo.Contains(palabrabusqueda) || t.nombrebusqueda.Contains(palabrabusqueda))).Select(q => new ArticulobaseBusquedaResult()
            {


                id = q.id,
                codigo = q.codigo,
                relacioninstanciatipo = q.relacioninstanciatipo,
                tipoproducto = q.tipoproducto,
                nombrebusqueda = q.nombrebusqueda,
                articulobasepadreID = q.articulobasepadreID,
            }).ToList();
        }

        public articulobase GetResultBusquedaPor(string codigo)
        {
            // Exact match on codigo; returns null when no row has that code.
            return DC.articulobase.Where(t => t.codigo == codigo).FirstOrDefault();

        }
        
        public List<Articulobase_Result> GetArticulobaseSimple(int articulobasemaestroID)
        {
            return DC.articulobase.Where(t => t.articulobasepadreID == articulobasemaestroID).Select(q => new Articulobase_Result()
            {

                id = q.id,
                codigo = q.codigo,
                relacioninstanciatipo = q.relacioninstanciatipo,
                tipoproducto = q.tipoproducto,
                nombrebusqueda = q.nombrebusqueda,
                articulobasepadreID = q.articulobasepadreID,
            }).ToList();

        }

        public List<Articulobase_Result> GetArticulobase()
        {
            // Unlike the other projections, this one covers every row in id order and also carries
            // empresaID.
            return DC.articulobase.OrderBy(t => t.id).Select(q => new Articulobase_Result()
            {
                id = q.id,
                codigo = q.codigo,
                relacioninstanciatipo = q.relacioninstanciatipo,
                tipoproducto = q.tipoproducto,
                nombrebusqueda = q.nombrebusqueda,
                articulobasepadreID = q.articulobasepadreID,
                empresaID = q.empresaID
            }).ToList();
        }

        public articulobase CrearArticulobaseHijo(ERP.Entities.articulo articuloMaestro, string codigo, string combinacion, bool crearNombreVarianteSoloConCombinacion)
        {
            articulobase artbase = new articulobase();

            artbase.codigo = codigo;
            artbase.relacioninstanciatipo = 1;
            artbase.tipoproducto = 1;
            if (crearNombreVarianteSoloConCombinacion)
            {
                // A null combinacion gives an empty name rather than null.
                artbase.nombrebusqueda = combinacion ?? "";
            }
            else
            {
                // The master's detalle is cut with Left(20), then a space and the combination are
                // appended, and the whole string is cut with Left(60).
                artbase.nombrebusqueda = (articuloMaestro.detalle.Left(20) + " " + combinacion).Left(60);
            }

            artbase.articulobasepadreID = articuloMaestro.articulobaseID;
            return artbase;
        }

        public async Task CrearArticuloBasePredet()
        {
            // IDENTITY_INSERT is switched on only for this statement so the row can be written
            // with the explicit id 0 and no parent.
            var sqlTest = @"SET IDENTITY_INSERT dbo.articulobase ON; INSERT INTO [dbo].[articulobase]  ([id],[empresaID],[articulobasepadreID],[codigo],[relacioninstanciatipo],[tipoproducto],[nombrebusqueda])VALUES(0,'0',null,'PREDETERMINADA',1,1,'PREDETERMINADA') SET IDENTITY_INSERT dbo.articulobase OFF;";
            await UOW.ExecuteSqlCommandAsync(sqlTest);
        }

        public bool CrearArticuloSbaseVariantes(int articulobasePadreVarianteID)
        {

            // The master article is the one whose articulobaseID is the given parent; its codigo
            // and detalle feed every generated child.
            var articuloMaestro = this.DC.articulo.Where(a => a.articulobaseID == articulobasePadreVarianteID).FirstOrDefault();
            
            /** OPERACIONES DE TABLA **/
            var _articulobase_tablaArticuloBaseMaestro = from a in DC.articulobase
                where a.articulobasepadreID == articulobasePadreVarianteID
                select a;

            int _totalFinal = 1;
            /** OPERACIONES DE TABLA **/
            var _artvaloratributoarticulomaestro_tablaArtValorAtributoMaestro = from r in DC.artvaloratributoarticulomaestro
                where r.articulobasemaestroID == articulobasePadreVarianteID
                select r;

            // The attribute-value rows are loaded into memory first, then grouped by atributoID,
            // one group per attribute.
            var atributosMaestros = _artvaloratributoarticulomaestro_tablaArtValorAtributoMaestro.ToList().Where(r => r.articulobasemaestroID == articulobasePadreVarianteID)
                .GroupBy(r => r.atributoID)
                    .Select(Group => new { Group, atributoID = Group.Key });
            
            foreach (var _artvaloratributoarticulomaestro_itemGroupBy in atributosMaestros)
            {
                // The number of codes to generate is the product of the value counts. For example,
                // 3 colours and 2 sizes give 6 codes. With no attribute rows the total stays 1, so
                // one code is still generated.
                _totalFinal = _totalFinal * _artvaloratributoarticulomaestro_itemGroupBy.Group.Count();//la cantidad total de iteraciones será el producto de la cantidad de valores de cada atributo maestro.
            }
            /** OPERACIONES DE TABLA **/
            List<articulobase> listaBaseHijo = new List<articulobase>();

            // Codes run from the master code plus "-1" up to "-N", where N is the computed total.
            for (int codigoNroInterno = 1; codigoNroInterno <= _totalFinal; codigoNroInterno++)
            {
                /** VARIABLES ALMACENAMIENTO SET DE VALORES DINAMICOS RECURRENTES **/
                string Codigo = articuloMaestro.codigo + "-" + codigoNroInterno.ToString().Trim(); ;
                /** VARIABLES ALMACENAMIENTO SET DE VALORES DINAMICOS RECURRENTES **/

                var newArtBase = new articulobase();

                newArtBase.codigo = Codigo;

                // Only existing children of this parent are searched, so a code already present is
                // skipped and running again adds only missing codes.
                var artbaseencontrado = _articulobase_tablaArticuloBaseMaestro.Where(f => f.codigo == Codigo).FirstOrDefault();

                if (artbaseencontrado == null)
                {
                    newArtBase.relacioninstanciatipo = 1;
                    newArtBase.tipoproducto = 1;
                    // The name here is only the first part of the master's detalle, with no
                    // combination text as in CrearArticulobaseHijo.
                    newArtBase.nombrebusqueda = articuloMaestro.detalle.Left(20);
                    newArtBase.articulobasepadreID = articuloMaestro.articulobaseID;

                    listaBaseHijo.Add(newArtBase);
                    DC.articulobase.Add(newArtBase);
                }
            }
            

            // Saving happens only when at least one new row was added. The method returns true in
            // every case that reaches the end.
            if (listaBaseHijo.Count > 0)
                this.BulkSaveChanges(false);

            return true;
        }

    }
}
