/*
 * Suggests, merges and creates the attribute/value combinations (artvariantecombinacion rows) that
 * define the child variants of a master article. SugerirCombinaciones and
 * SugerirCombinacionesWoocom build proposed rows with Crear = true for pairs not yet held by
 * existing children, and fall back to or append the existing rows that
 * GetArtVarianteCombinacionHijosResults reads with Existente = true. Combinar folds consecutive
 * rows sharing a variant code into one row per variant. CrearCombinaciones takes that folded list
 * together with the detailed list and registers new article bases, optional articles cloned from
 * the master, and combination rows through the shared UOW repositories.
 */
using Binapps.Common.Serialization;
using ERP.Constants;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.Article;
using Microsoft.EntityFrameworkCore;
using Microsoft.VisualBasic;
using System;
using System.Collections.Generic;
using System.Data.Common;
using System.Diagnostics.CodeAnalysis;
using System.Linq;
namespace ERP.DAL
{
	/// <summary>
	/// Reads through DC and reaches the other repositories through UOW; both come from the base
	/// repository built on the supplied unit of work.
	/// </summary>
	public class ArtVarianteCombinacionRepositoryEF : RepositoryEF<artvariantecombinacion>
	{
#region Constructors
		
		public ArtVarianteCombinacionRepositoryEF(UnitOfWorkEF UoW) : base(UoW)
		{
		}
		#endregion

		/// <summary>
		/// Combinaciones (atributo, valor) de las variantes hijas de un artículo maestro.
		/// </summary>
		private List<ArtVarianteCombinacion_Result> GetArtVarianteCombinacionHijosResults(int articulobasemaestroID)
		{
			// Ordering by variant and then attribute keeps the rows of each child variant
			// together, which the matching loop in SugerirCombinaciones relies on to count matches
			// one variant at a time.
			return DC.artvariantecombinacion
				.Where(t => t.articulobase.articulobasepadreID == articulobasemaestroID)
				.OrderBy(t => t.articulobasevarianteID).ThenBy(t => t.atributoID)
				.Select(t => new ArtVarianteCombinacion_Result
				{
					id = t.id,
					articulobasevarianteID = t.articulobasevarianteID,
					atributoID = t.atributoID,
					valorID = t.valorID,
					empresaID = t.empresaID,
					Existente = true,
					Crear = false
				})
				.ToList();
		}

		/// <summary>
		/// Proposes pairings of the master's attribute values, numbering variant codes as master
		/// code, dash, counter. For a master whose values have one attribute, it proposes one
		/// single-value variant per value. With several attributes, each value is paired with every
		/// value of another attribute that has not yet been the current value. Example with code M
		/// and values a1, a2 (attribute A) and b1 (B), in that order: a1 gives M-1 (a1,b1), a2
		/// gives M-2 (a2,b1), and b1 adds nothing because its partners are already used.
		/// </summary>
		public List<ArtVarianteCombinacion_Result> SugerirCombinacionesWoocom(int articulobaemaestroID)
		{
			List<ArtVarianteCombinacion_Result> ListaProductosCreados = new List<ArtVarianteCombinacion_Result>();

			List<ArtAtributoBusquedaResult> artatributoList = UOW.ArtAtributoRepo.GetatributoBusquedaResults()
				.Select(atr => atr).ToList();

			// The master is assumed to exist, since its codigo is read unconditionally when each
			// code is built.
			articulo artMaestro = UOW.ArticuloRepo.GetQuery().Where(r => r.articulobaseID == articulobaemaestroID).FirstOrDefault();

			List<Articulobase_Result> articulobaseList = UOW.ArticuloBaseRepo.GetArticulobaseSimple(articulobaemaestroID)
				.Select(r => r).ToList();

			// Joins article bases to the master's attribute values and groups them by base id, so
			// normally a single group exists, the one for articulobaemaestroID.
			var ArtValorAtributoList = UOW.ArticuloBaseRepo.GetArticulobase()
				.Join(UOW.ArtValorAtributoArticuloMaestroRepo.GetvaloratributoArticuloMaestroResults2(articulobaemaestroID), 
				ab => ab.id, 
				artbasemaestro => artbasemaestro.articulobasemaestroID, 
				(ab, artbasemaestro) => new { ab, artbasemaestro }).GroupBy(c => c.ab.id, c => new { c.ab, c.artbasemaestro })
				.Select(ArtValoresTextoGroup => new { id = ArtValoresTextoGroup.Key, ArtValoresTextoGroup }).OrderBy(r2 => r2.id).ToList();

			// Builds a lookup from value id to display text, restricted to the values of the first
			// master group. Every valorID later passed to Find must be present here, because the
			// result of Find is dereferenced directly.
			var ArtValorTExtoList = UOW.artvalorRepo.GetQuery().ToList()
				.Join(UOW.ArtValorTextoRepo.GetQuery().ToList(), r1 => r1.id, r2 => r2.id, (r1, r2) =>
				new { r1, r2 })
				.Join(UOW.ArtOpcionesValorTipoAtributoRepo.GetArtOpcionesValorTextoTipoatributoResults2()
				, c => c.r2.id, r3 => r3.valorID, (c, r3) => new { c, r3 })
				.Join(artatributoList, c => c.r3.tipoatributoID, r4 => r4.tipoatributoID, (c, r4) => new { c, r4 })
				.Join(ArtValorAtributoList.Take(1).SelectMany(g => g.ArtValoresTextoGroup), c => c.c.r3.valorID, r5 => r5.artbasemaestro.valorID, (c, r5) => new { c.c.c.r1.id, c.c.c.r2.valortexto, c.c.r3.tipoatributoID })
				.ToList();

			var artVarianteCombinacionList = GetArtVarianteCombinacionHijosResults(articulobaemaestroID)
				.Select(r=>r).ToList();

			List<articulo> ListaArtMaestrosCreados = new List<articulo>();
			// Variant counter, reset to 1 whenever the master id of the current row differs from
			// the previous one.
			int combinacion = 1;

			long? articulobasemaestroIDOld = null;
			string valortextoatributo = null;


			foreach (var ArtValoresTextoGroup in ArtValorAtributoList)
			{
				// Value ids that have already served as the current value; they are excluded from
				// later pairings so that each pair is produced only once.
				List <Int32> Combinados = new List <Int32> ();
				foreach (var ArtValorTexto in ArtValoresTextoGroup.ArtValoresTextoGroup)
				{
					// Groups the master's values by attribute; a count of 1 selects the
					// single-attribute branch, and any larger count selects the pairing loop.
					var grupos = ArtValoresTextoGroup.ArtValoresTextoGroup.GroupBy(g => g.artbasemaestro.atributoID);

					if (articulobasemaestroIDOld != ArtValorTexto.artbasemaestro.articulobasemaestroID)
					{
						combinacion = 1;
					}
					// Candidate partners are values of the same master that are not yet in
					// Combinados; this list still includes the current value itself.
					var grupo1 = ArtValoresTextoGroup.ArtValoresTextoGroup.Where(r => r.artbasemaestro.articulobasemaestroID == ArtValorTexto.artbasemaestro.articulobasemaestroID
						& !Combinados.Contains(r.artbasemaestro.valorID)).ToList();
					valortextoatributo = ArtValorTExtoList.Find(r => r.id == ArtValorTexto.artbasemaestro.valorID).valortexto;
					string skuStringnew = artMaestro.codigo + "-" + combinacion.ToString().Trim();
					long? skunew = null;

					if (articulobaseList != null)
					{
						// Maps the proposed code to an existing child base with the same parent,
						// if one exists, so that pairs it already holds are not proposed again.
						skunew = articulobaseList.Where(r => r.codigo == skuStringnew && r.articulobasepadreID == ArtValorTexto.artbasemaestro.articulobasemaestroID).FirstOrDefault()?.id;

					}

					// Checks whether the existing child with this code already has the current
					// attribute/value pair.
					var ExisteVarianteNewEnVarianteList = artVarianteCombinacionList.Where(r => r.articulobasevarianteID == skunew && r.valorID == ArtValorTexto.artbasemaestro.valorID && r.atributoID == ArtValorTexto.artbasemaestro.atributoID).Any();



					//ponemos el id solo
					if (grupos.Count() == 1)
					{
						if (!ExisteVarianteNewEnVarianteList)
						{
							ArtVarianteCombinacion_Result ArtVarianteCombinacion_Result = new ArtVarianteCombinacion_Result();
							if (skunew != null) ArtVarianteCombinacion_Result.articulobasevarianteID = skunew.Value;
							ArtVarianteCombinacion_Result.atributoID = ArtValorTexto.artbasemaestro.atributoID;
							ArtVarianteCombinacion_Result.valorID = ArtValorTexto.artbasemaestro.valorID;
							ArtVarianteCombinacion_Result.Existente = false;
							ArtVarianteCombinacion_Result.Crear = true;
							ArtVarianteCombinacion_Result.empresaID = ArtValorTexto.ab.empresaID;
							ArtVarianteCombinacion_Result.nomarticulobasevariantePadre = ArtValorTexto.artbasemaestro.nomarticulomaestro;
							ArtVarianteCombinacion_Result.nomatributo = ArtValorTexto.artbasemaestro.nomatributo;
							ArtVarianteCombinacion_Result.valorgenerico = ArtValorTexto.artbasemaestro.nomvaloratributo;
							ArtVarianteCombinacion_Result.codigo_variante = skuStringnew;
							ArtVarianteCombinacion_Result.codigointerno_variante = skuStringnew;
							ListaProductosCreados.Add(ArtVarianteCombinacion_Result);

						}
						// The counter advances even when the pair already exists, so codes stay
						// aligned with the position of each value.
						combinacion++;
					}



					// Keeps only partners of a different attribute; the grupos.Count() > 1 test
					// makes the list empty in the single-attribute case.
					var ArtValorAtributoGroup = grupo1
						.Where(r => r.artbasemaestro.atributoID != ArtValorTexto.artbasemaestro.atributoID && grupos.Count() > 1).ToList();
					foreach (var g in ArtValorAtributoGroup)
					{
						string valortextoatributo1 = valortextoatributo + " " + ArtValorTExtoList.Find(r => r.id == g.artbasemaestro.valorID).valortexto;


						//pone los ids agrupador atributos
						if (grupos.Count() == 1)
						{
							var valortextoatributo2 = ArtValorTExtoList.Find(r => r.id == g.artbasemaestro.valorID).valortexto;
						}
						ExisteVarianteNewEnVarianteList = artVarianteCombinacionList.Where(r => r.articulobasevarianteID == skunew && r.valorID == ArtValorTexto.artbasemaestro.valorID && r.atributoID == ArtValorTexto.artbasemaestro.atributoID).Any();

						// A pairing is emitted as two rows with the same code, one for the current
						// value and one for the partner, each skipped if the existing child
						// already holds it.
						if (grupo1.Count > 1)
						{
							if (!ExisteVarianteNewEnVarianteList)
							{
								ArtVarianteCombinacion_Result ArtVarianteCombinacion_Result1 = new ArtVarianteCombinacion_Result();
								if (skunew != null) ArtVarianteCombinacion_Result1.articulobasevarianteID = skunew.Value;
								ArtVarianteCombinacion_Result1.atributoID = ArtValorTexto.artbasemaestro.atributoID;
								ArtVarianteCombinacion_Result1.valorID = ArtValorTexto.artbasemaestro.valorID;
								ArtVarianteCombinacion_Result1.Existente = false;
								ArtVarianteCombinacion_Result1.Crear = true;
								ArtVarianteCombinacion_Result1.empresaID = ArtValorTexto.ab.empresaID;
								ArtVarianteCombinacion_Result1.nomarticulobasevariantePadre = ArtValorTexto.artbasemaestro.nomarticulomaestro;
								ArtVarianteCombinacion_Result1.nomatributo = ArtValorTexto.artbasemaestro.nomatributo;
								ArtVarianteCombinacion_Result1.valorgenerico = ArtValorTexto.artbasemaestro.nomvaloratributo;
								ArtVarianteCombinacion_Result1.codigo_variante = skuStringnew;
								ArtVarianteCombinacion_Result1.codigointerno_variante = skuStringnew;
								ListaProductosCreados.Add(ArtVarianteCombinacion_Result1);
							}
							ExisteVarianteNewEnVarianteList = artVarianteCombinacionList.Where(r => r.articulobasevarianteID == skunew && r.valorID == g.artbasemaestro.valorID && r.atributoID == g.artbasemaestro.atributoID).Any();
							if (!ExisteVarianteNewEnVarianteList)
							{
								ArtVarianteCombinacion_Result artvariantecombinacion = new ArtVarianteCombinacion_Result();
								if (skunew != null) artvariantecombinacion.articulobasevarianteID = skunew.Value;
								artvariantecombinacion.atributoID = g.artbasemaestro.atributoID;
								artvariantecombinacion.valorID = g.artbasemaestro.valorID;
								artvariantecombinacion.Existente = false;
								artvariantecombinacion.Crear = true;
								artvariantecombinacion.empresaID = g.ab.empresaID;
								artvariantecombinacion.nomarticulobasevariantePadre = g.artbasemaestro.nomarticulomaestro;
								artvariantecombinacion.nomatributo = g.artbasemaestro.nomatributo;
								artvariantecombinacion.valorgenerico = g.artbasemaestro.nomvaloratributo;
								artvariantecombinacion.codigo_variante = skuStringnew;
								artvariantecombinacion.codigointerno_variante = skuStringnew;
								ListaProductosCreados.Add(artvariantecombinacion);
							}

						}
						// Each partner consumes one code, so the next partner is checked against
						// the next child code.
						combinacion++;
						skuStringnew = artMaestro.codigo + "-" + combinacion.ToString().Trim();
						if (articulobaseList != null)
						{
							skunew = articulobaseList.Where(r => r.codigo == skuStringnew && r.articulobasepadreID == ArtValorTexto.artbasemaestro.articulobasemaestroID).FirstOrDefault()?.id;
						}
						// Runs once per partner; repeated additions of the same id leave the
						// exclusion unchanged.
						Combinados.Add(ArtValorTexto.artbasemaestro.valorID);
					}
					articulobasemaestroIDOld = ArtValorTexto.artbasemaestro.articulobasemaestroID;

				}
			}
            // When nothing new is proposed, the existing child combinations are returned so that
            // the caller still sees the current variants.
            if (ListaProductosCreados.Count == 0)
            {
				return artVarianteCombinacionList.ToList();
            }

			return ListaProductosCreados.ToList();
		}
		/// <summary>
		/// Proposes every combination in the Cartesian product of the master's attribute values
		/// that no existing child already matches exactly, and returns the existing rows followed
		/// by the new ones.
		/// </summary>
		public List<ArtVarianteCombinacion_Result> SugerirCombinaciones(int articulobaemaestroID)
		{
			List<ArtAtributoBusquedaResult> artatributoList = UOW.ArtAtributoRepo.GetatributoBusquedaResults();

			articulo artMaestro = UOW.ArticuloRepo.GetQuery().SingleOrDefault(t => t.articulobaseID == articulobaemaestroID);

			var articulobaseList = UOW.ArticuloBaseRepo.GetArticulobaseSimple(articulobaemaestroID);


			List<ArtValorAtributoArticuloMaestro_Result> artValorAtributoList = UOW.ArtValorAtributoArticuloMaestroRepo.GetvaloratributoArticuloMaestroResults2(articulobaemaestroID);

			var artvariantecombinacionList = GetArtVarianteCombinacionHijosResults(articulobaemaestroID);

			// Numbering continues after the existing children, because the counter is incremented
			// before use. With 3 children, the first combination becomes code-4.
			int combinacion = articulobaseList.Count;

			List<artvariantecombinacion> ListaNuevasVarianteNew = new List<artvariantecombinacion>();




			//Atributos del producto maestro
			var atributos = artValorAtributoList.GroupBy(t => t.atributoID).Select(Group => new { atributoID = Group.Key, Group });
			// Seeded with a single null so that the first SelectMany has one element to extend. If
			// the master has no attributes, only the null remains, which the IsNullOrEmpty test
			// then skips.
			IEnumerable<string> combinados = new List<string>() { null };

			//Saco todas las combinaciones de una serie de atributos
			foreach (var atrib in atributos)
			{
				// Each attribute extends every partial string by one id, and the null seed
				// interpolates as empty. With rows 1 and 2 for attribute A and row 5 for B, the
				// result is ",1,5" and ",2,5". The query is deferred and is evaluated in the loop
				// below.
				combinados = combinados.SelectMany(o => atrib.Group.Select(s => $"{o},{s.id}"));
			}


			List<ERP.Entities.Results.Article.ArtVarianteCombinacion_Result> listanew = new List<ERP.Entities.Results.Article.ArtVarianteCombinacion_Result>();

			foreach (var cb in combinados)
			{
				if (!string.IsNullOrEmpty(cb))
				{
					combinacion++;
					var htmp = cb.Split(',');
					if (htmp != null)
					{
						List<int> valoresAtributoCombinadosIds = new List<int>();
						// Drops the empty leading element that the leading comma produces; the
						// remaining numbers are ids of artValorAtributoList rows, not value ids.
						valoresAtributoCombinadosIds.AddRange(htmp.Where(t => !string.IsNullOrEmpty(t)).Select(t => Convert.ToInt32(t)).ToList());

						var valoreCombinados = artValorAtributoList.Where(t => valoresAtributoCombinadosIds.Contains(t.id)).ToList();


						bool ExisteVarianteNewEnVarianteList = false;
						var conteo = 0;
						var varianteId = 0L;
						// Counts, per existing variant, how many of the combination's
						// attribute/value pairs it holds, and stops at the first variant switch
						// after a full match. Example for (A=a1, B=b1): variant 10 with (a1, b2)
						// reaches 1, so the count resets on switching; variant 11 with (a1, b1)
						// reaches 2, and the combination is treated as existing.
						foreach (var artVarianteCombinacion in artvariantecombinacionList.ToList())
						{
							if (varianteId != artVarianteCombinacion.articulobasevarianteID)
							{
								if (conteo == valoreCombinados.Count) break; //dejamos de buscar
								varianteId = artVarianteCombinacion.articulobasevarianteID;
								conteo = 0; //resetamios conteo
							}
							foreach (var artvaloratributomaestro in valoreCombinados)
							{
								if (artVarianteCombinacion.atributoID == artvaloratributomaestro.atributoID & artVarianteCombinacion.valorID == artvaloratributomaestro.valorID)
								{
									conteo++;
								}
							}
						}

						// A combination with no resolved values is never treated as existing.
						if (conteo > 0 && conteo == valoreCombinados.Count)
						{
							ExisteVarianteNewEnVarianteList = true;
						}






						if (!ExisteVarianteNewEnVarianteList)
						{

							// Codes are numbered by position in the product, so a combination that
							// already exists still uses up its number.
							string skuStringnew = artMaestro.codigo + "-" + combinacion.ToString().Trim();

							string valorgenericoCombinado = string.Empty;
							var valorgenericoCombinadoList = new List<artvariantecombinacion>();

							foreach (var item in valoreCombinados)
							{
								valorgenericoCombinado = valorgenericoCombinado + " " + item.nomvaloratributo;
							}

							foreach (var item in valoreCombinados)
							{

								ArtVarianteCombinacion_Result artvariantecombinacion = new ArtVarianteCombinacion_Result();

								artvariantecombinacion.atributoID = item.atributoID;
								artvariantecombinacion.valorID = item.valorID;
								artvariantecombinacion.Existente = false;
								artvariantecombinacion.Crear = true;
								// The master's detalle serves as the parent name; empresaID and
								// articulobasevarianteID stay unset on proposed rows here.
								artvariantecombinacion.nomarticulobasevariantePadre = artMaestro.detalle;
								artvariantecombinacion.nomatributo = item.nomatributo;
								artvariantecombinacion.valorgenerico = item.nomvaloratributo;
								artvariantecombinacion.codigo_variante = skuStringnew;
								artvariantecombinacion.codigointerno_variante = skuStringnew;
								listanew.Add(artvariantecombinacion);



							}
						}

					}
				}

			}

			return artvariantecombinacionList.Union(listanew).ToList();
		}

		/// <summary>
		/// Merges consecutive rows that share codigo_variante into one row per variant, so the
		/// input must be grouped by code. Example: (M-4, Color, Red) and (M-4, Size, L) give
		/// "Color: Red,Size: L" when the flag is set, or "Red L" when it is not; nomatributo
		/// becomes "Color Size".
		/// </summary>
		public List<ArtVarianteCombinacion_Result> Combinar(List<ArtVarianteCombinacion_Result> artvariantecombinacionList, bool NombreCombinacionCompuestaConNombreAtributo)
		{
			List<ArtVarianteCombinacion_Result> listanew = new List<ArtVarianteCombinacion_Result>();
			string? codigo_variantex = null;
			foreach (var item in artvariantecombinacionList)
			{
				if (codigo_variantex == null || codigo_variantex != item.codigo_variante)
				{

					listanew.Add(new ArtVarianteCombinacion_Result
					{
						atributoID = item.atributoID,
						codigo_variante = item.codigo_variante,
						codigointerno_variante = item.codigo_variante,
						Crear = item.Crear,
						Existente = item.Existente,
						id = item.id,
						nomarticulobasevariantePadre = item.nomarticulobasevariantePadre,
						nomatributo = item.nomatributo,
						valorgenerico = NombreCombinacionCompuestaConNombreAtributo ? item.nomatributo + ": " + item.valorgenerico : item.valorgenerico ?? string.Empty,
						valorID = item.valorID

					});
				}
				else
				{
					// Find returns the first row carrying the previous code, which is the row this
					// group started.
					var varainteCombinada = listanew.Find(f => f.codigo_variante == codigo_variantex);
					if (NombreCombinacionCompuestaConNombreAtributo)
					{
						varainteCombinada.valorgenerico = $"{varainteCombinada.valorgenerico},{item.nomatributo}: {item.valorgenerico}";
					}
					else
					{
						varainteCombinada.valorgenerico = varainteCombinada.valorgenerico + " " + item.valorgenerico;
					}
					varainteCombinada.nomatributo = varainteCombinada.nomatributo + " " + item.nomatributo;
				}
				codigo_variantex = item.codigo_variante;
			}
			return listanew;
		}

		/// <summary>
		/// Uses the folded list to decide which variants to create and the detailed list to write
		/// their attribute/value rows. Returns true when an article or a combination row was added;
		/// adding only a new base does not set the flag.
		/// </summary>
		public bool CrearCombinaciones(List<ArtVarianteCombinacion_Result> artvariantecombinacionCombinadaList, List<ArtVarianteCombinacion_Result> artvariantecombinacionList, articulo articuloMaestro, bool CrearVariantesComoArticulos, bool crearNombreVarianteSoloConCombinacion)
		{
			bool cambios = false;
			// With an empty detailed list nothing is created and the result is false.
			if (artvariantecombinacionList.Count > 0)
			{
				foreach (ArtVarianteCombinacion_Result? item in artvariantecombinacionCombinadaList)
				{
					if (item.Crear == true)
					{
						// Looks for an existing base with the variant code and reuses it, so a
						// rerun does not add a second base for the same code.
						articulobase articulobase = UOW.ArticuloBaseRepo.GetResultBusquedaPor(item.codigo_variante);
						articulobase articuloBaseNew = null;

						if (articulobase == null)
						{
							//Creamos el Articulo Base en el servidor
							articuloBaseNew = UOW.ArticuloBaseRepo.CrearArticulobaseHijo(articuloMaestro, item.codigo_variante, item.valorgenerico, crearNombreVarianteSoloConCombinacion);
							UOW.ArticuloBaseRepo.Add(articuloBaseNew);
						}
						else
						{
							articuloBaseNew = articulobase;
						}


						//Ahora necesitam,os crear los articulos y los precios de proveedor
						if (CrearVariantesComoArticulos)
						{

							//Miramos a ver si el SKU existe en articulos
							articulo articuloX = UOW.ArticuloRepo.GetById(item.codigo_variante);
							articulo articuloNew = null;
							//miramos en el servidor si existe o no
							if (articuloX == null)
							{
								//Creamos el detalle del articulos
								articuloNew = CrearVarianteComoArticulo(item.codigo_variante, articuloMaestro, item.valorgenerico, articuloBaseNew);

								//Creamos el artículo en el servidor
								UOW.ArticuloRepo.Add(articuloNew);
								cambios = true;

							}
							else
							{
								articuloNew = articuloX;
							}

						}


						//Ahora creamos las caracteristicas de la nueva variante

						foreach (var artVarianteCombinacion in artvariantecombinacionList.Where(f => f.codigointerno_variante == item.codigointerno_variante).ToList())
						{

							// The Existente flag tested here is the folded row's, which Combinar
							// copies from the first row of each variant.
							if (item.Existente == false)
							{
								artvariantecombinacion artvariantecombinacion = new artvariantecombinacion();
								// Sets the navigation rather than a key, so a base added earlier
								// in this same pass can be linked before it has a database id.
								artvariantecombinacion.articulobase = articuloBaseNew;
								artvariantecombinacion.atributoID = artVarianteCombinacion.atributoID;
								artvariantecombinacion.empresaID = artVarianteCombinacion.empresaID;
								artvariantecombinacion.valorID = artVarianteCombinacion.valorID;
								Add(artvariantecombinacion);
								cambios = true;
							}
						}
					}

				}

			}
			return cambios;
		}
		
		/// <summary>
		/// Builds a variant article as a clone of the master with its own code, base and
		/// descriptive text. Clones of the master's supplier rows, supplier details and prices are
		/// added to their repositories and attached to the new article.
		/// </summary>
		private articulo CrearVarianteComoArticulo(string skunew, articulo ArticuloPadre, string Atributo, articulobase ArticuloBaseNew)
		{

			// Only the fields set below differ from the master; everything else is carried over
			// from the clone.
			var newObject = Binapps.Common.Serialization.CloneHelper.Clone(ArticuloPadre);

			newObject.articulobase = ArticuloBaseNew;
			newObject.codigo = skunew;
			newObject.tipo = TiposArticulo.Articulo.Codigo;
			newObject.entidadderivada = 0;
			newObject.detalle = ArticuloPadre.detalle + " " + Atributo;
			newObject.anexo2 = Atributo;
			newObject.codigo2 = ArticuloPadre.codigo2;




			//proveedorarticulo
			var provartsTemp = Binapps.Common.Serialization.CloneHelper.Clone(ArticuloPadre.provarts.ToList()).ToList();

			List<provartdetalle> provartdetalleManualList = new List<provartdetalle>();
			//proveedorarticulodetalle
			foreach (var pt in ArticuloPadre.provarts)
			{
				// Supplier details are cloned separately from their suppliers and then reattached
				// by provartID in the loop below.
				var provartdetalletmp = Binapps.Common.Serialization.CloneHelper.Clone(pt.provartdetalles.ToList()).ToList();

				provartdetalleManualList.AddRange(provartdetalletmp);
			}

			foreach (var item in provartsTemp)
			{
				foreach (var item2 in provartdetalleManualList)
				{
					item2.id = default;
					// Matching on provartID needs the cloned supplier's original id, so the
					// supplier id is cleared only after all of its details have been attached.
					if (item2.provartID == item.id) item.provartdetalles.Add(item2);
				}
				// Clearing the ids means the new rows do not carry the master's keys.
				item.id = default;


				UOW.ProvArtRepo.Add(item);
				// Assigning the new article through the navigation links each cloned supplier row
				// to it without needing the article's key.
				item.articulo = newObject;
			}






			//precio
			var preciolistTemp = Binapps.Common.Serialization.CloneHelper.Clone(ArticuloPadre.precios.ToList()).ToList();
			foreach (var item in preciolistTemp)
			{
				// Each cloned price loses its id and is linked to the new article in the same way
				// as the supplier rows.
				item.id = default;
				UOW.PrecioRepo.Add(item);
				item.articulo = newObject;
			}

			return newObject;
		}
	}
}
