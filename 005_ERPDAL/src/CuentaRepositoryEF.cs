/*
 * Data access for the chart of accounts ("cuenta") over an Entity Framework context reached
 * through DC. Account codes are hierarchical strings whose prefixes of length 1, 2, 4, 6, 9, 12
 * and 15 name the ancestor levels; several methods expand or trim codes along those lengths.
 * Account types come from database routines keyed by the TipoCuentaEnum name and the enterprise
 * ID, plus a cached copy of the ctas table. The reclassification methods move accounting items,
 * and then every table that references an account, cost center or data area, from an origin value
 * to a destination value using raw SQL whose WHERE clauses mirror a LINQ query that lists the
 * affected items.
 */
using Binapps.Common.Core;
using ERP.Constants;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.Accounting;
using ERP.Entities.Results.SQL;
using ERP.Entities.DTO.Accounting;
using Microsoft.EntityFrameworkCore;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using Binapps.Common.Core.Extensions;
namespace ERP.DAL
{
    /// <summary>
    /// Inherits the generic EF repository for the cuenta entity; DC and UOW come from that base and
    /// are shared by every method here.
    /// </summary>
    public class CuentaRepositoryEF : RepositoryEF<cuenta>, ICuentaRepository
    {
        /// <summary>
        /// Snapshot of the whole ctas table, filled on the first type-membership check and reused
        /// for the lifetime of this repository instance, so later changes to ctas are not seen by
        /// that instance.
        /// </summary>
        private List<ctas> LocalCtas;
        /// <summary>
        /// Fixed set of account types treated as foreign-currency accounts by CuentaTipoExtranjero;
        /// a new array is built on every read, so callers may modify it freely.
        /// </summary>
        public TipoCuentaEnum[] TiposCtaExtranjero
        {
            get
            {
                return new TipoCuentaEnum[]{ TipoCuentaEnum.FinancieraConvDif ,
                TipoCuentaEnum.ImportacionEnCaminoDiferidaConvDif ,
                TipoCuentaEnum.CEnBienesConvertibleDif ,
                TipoCuentaEnum.CEnInventarioConvertible ,
                TipoCuentaEnum.CPorCobrarConvertibleDif,
                TipoCuentaEnum.CPagarConvertibleDif,
                TipoCuentaEnum.ImportacionEnCaminoDiferidaNoNco};
            }
        }
        /// <summary>
        /// Comma-joined enum names of TiposCtaExtranjero, with no spaces, e.g.
        /// "FinancieraConvDif,ImportacionEnCaminoDiferidaConvDif,...", for use where a delimited
        /// list is expected.
        /// </summary>
        public string TiposCtaExtranjeroStr
        {
            get
            {
                return string.Join(",", TiposCtaExtranjero.Select(t => t.ToString()).ToArray());
            }
        }
        public CuentaRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }
        /// <summary>
        /// Returns the account IDs that the GetCtasTipo database routine assigns to the given type
        /// name for the primary enterprise, leaving out rows whose nocargarenfiltro flag is true; a
        /// null flag counts as false, so those rows are kept.
        /// </summary>
        public List<string> GetCtasPorTipo(string tipocuenta)
        {
            var res = new List<string>();
            try
            {
                res = DC.GetCtasTipo(tipocuenta, DC.PrimaryEnterpriseID.ToString()).Where(x => x.nocargarenfiltro == null || x.nocargarenfiltro == false).Select(c => c.cuentaID).ToList<string>();
            }
            catch (Exception ex)
            {
                // Any failure, including an unknown type name, is rethrown as an
                // ApplicationException that keeps the cause as its inner exception.
                throw new ApplicationException("Error consultando tipo de cuenta, parametrice el tipo", ex);
            }
            return res;
        }       
        /// <summary>
        /// Same selection as GetCtasPorTipo(string) but returned as one comma-separated string; an
        /// empty result gives an empty string rather than null.
        /// </summary>
        public string GetCtasPorTipoJoin(string tipocuenta)
        {
            string res = null;
            try
            {
                var arrCtas = DC.GetCtasTipo(tipocuenta, DC.PrimaryEnterpriseID.ToString()).Where(x => x.nocargarenfiltro == null || x.nocargarenfiltro == false).Select(c => c.cuentaID).ToArray();
                res = String.Join(",", arrCtas);
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error consultando tipo de cuenta, parametrice el tipo", ex);
            }
            return res;
        }

        /// <summary>
        /// Looks up a single account by exact code. With a null or empty code no filter is applied,
        /// so SingleOrDefault throws InvalidOperationException when the table holds more than one
        /// account; with a code that matches nothing it returns null.
        /// </summary>
        public CuentaResult GetCuentasResults(string  cuentaKS)
        {
            var busq = GetBusquedaRes(cuentaKS);
            if(busq.Any())
            {
                return busq.SingleOrDefault();
            }
            return null;
        }
       

        /// <summary>
        /// Builds the account search list. An exact code in cuentaKS takes priority; only when it
        /// is empty is palabrabusc used, matching codes that start with the text or names that
        /// contain it. With both empty every account is returned, ordered by code.
        /// </summary>
        public List<CuentaResult> GetBusquedaRes(string cuentaKS = null, string palabrabusc = null)
        {
            // An empty search word is normalized to null so the later emptiness check treats ""
            // and null the same way.
            if (string.IsNullOrEmpty(palabrabusc))
            {
                palabrabusc = null;
            }
            var qry = DC.cuenta.Select(ct=>ct);
           

            if (!string.IsNullOrEmpty(cuentaKS))
            {
                qry = qry.Where(q => q.codigo == cuentaKS);
            }
            else if(!string.IsNullOrEmpty(palabrabusc))
            {
                qry = qry.Where(q => q.codigo.StartsWith(palabrabusc) | q.nombre.Contains(palabrabusc));
            }

            // Results are projected in the query itself; id is always -1, and nombrecod joins code
            // and name, e.g. "1105 - Caja".
            return qry.OrderBy(q => q.codigo).Select(q => new CuentaResult()
            {
                codigox = q.codigo,
                codigopadrex = q.codigopadre,
                id = -1,
                nat = q.nat,
                nombre = q.nombre,
                nombrecod = q.codigo + " - " + q.nombre,
                tienemenor = q.tienemenor
            }).ToList();
        }
        /// <summary>
        /// Lists accounts for search pickers ordered by name: active accounts plus any inactive
        /// account whose code appears in cuentasUsadasDoc, so a document that already uses an
        /// inactive account can still show it.
        /// </summary>
        public List<CuentaSearchDTO> GetCuentaSearchDTOs(List<string> cuentasUsadasDoc = null)
        {
            var soloActivas = DC.cuenta.OrderBy(t => t.nombre);
            // A null list is replaced by an empty one so the Contains test in the query has a list
            // to check.
            if (cuentasUsadasDoc == null)
            {
                cuentasUsadasDoc = new List<string> { };
            }
            return soloActivas.Where(q => q.inactivo == false || cuentasUsadasDoc.Contains(q.codigo)).Select(q => new CuentaSearchDTO()
            {
                codigo=q.codigo,
                codigopadre=q.codigopadre,
                nombre=q.nombre,
                tienemenor=q.tienemenor
            }).ToList();                
        }
        /// <summary>
        /// Takes every account code that starts with the given prefix and expands them through
        /// ObtenerJerarquiaCta, so the result holds the matching codes plus all their ancestor
        /// prefixes. For "1105" with codes "1105" and "110505" it returns "1", "11", "1105",
        /// "110505".
        /// </summary>
        public List<string> GetCuentasMenores(string cuenta)
        {
            var res = new List<string>();
            try
            {
                var queryr = DC.cuenta.Where(p => p.codigo.StartsWith(cuenta)).Select(p => p.codigo).Distinct().ToList();

                res = ObtenerJerarquiaCta(queryr);
            }
            catch (Exception ex)
            {
                // Rethrows the caught exception from here, so the stack trace starts at this line
                // instead of the original throw site.
                throw ex;
            }
            return res;
        }
        /// <summary>
        /// Expands each code into its hierarchy prefixes of length 1, 2, 4, 6, 9, 12 and 15, adding
        /// each prefix once in first-seen order. "110505001" (length 9) adds "1", "11", "1105",
        /// "110505", "110505001"; a code whose length is not in that set, e.g. 7 characters,
        /// contributes only its prefixes up to length 6 and not itself.
        /// </summary>
        public List<string> ObtenerJerarquiaCta(List<string> objColecc)
        {
            var res = new List<string>();
            try
            {
                foreach (string Cuenta in objColecc)
                {
                    // Duplicate checks use List.Contains, so cost grows with the square of the
                    // result size for large inputs.
                    if (Cuenta.Length >= 1 && !res.Contains(StringHelper.Left(Cuenta, 1)))
                        res.Add(StringHelper.Left(Cuenta, 1));
                    if (Cuenta.Length >= 2 && !res.Contains(StringHelper.Left(Cuenta, 2)))
                        res.Add(StringHelper.Left(Cuenta, 2));
                    if (Cuenta.Length >= 4 && !res.Contains(StringHelper.Left(Cuenta, 4)))
                        res.Add(StringHelper.Left(Cuenta, 4));
                    if (Cuenta.Length >= 6 && !res.Contains(StringHelper.Left(Cuenta, 6)))
                        res.Add(StringHelper.Left(Cuenta, 6));
                    if (Cuenta.Length >= 9 && !res.Contains(StringHelper.Left(Cuenta, 9)))
                        res.Add(StringHelper.Left(Cuenta, 9));
                    if (Cuenta.Length >= 12 && !res.Contains(StringHelper.Left(Cuenta, 12)))
                        res.Add(StringHelper.Left(Cuenta, 12));
                    if (Cuenta.Length >= 15 && !res.Contains(StringHelper.Left(Cuenta, 15)))
                        res.Add(StringHelper.Left(Cuenta, 15));
                }
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error procesando jerarquia de cuentas.", ex);
            }
            return res;
        }
        /// <summary>
        /// Comma-joined form of ObtenerJerarquiaCta, e.g. ["110505"] gives "1,11,1105,110505".
        /// </summary>
        public string ObtenerJerarquiaCtaCad(List<string> lista)
        {
            return string.Join(",", ObtenerJerarquiaCta(lista));
        }
        /// <summary>
        /// Unions the hierarchy expansion of each listed prefix through GetCuentasMenores, skipping
        /// codes already collected, so overlapping prefixes such as "11" and "1105" do not repeat
        /// entries; each call queries the database once.
        /// </summary>
        public List<string> ObtenerCtaConMenores(List<string> lista)
        {
            var aListaItem = new List<string>();
            foreach (string sCuenta in lista)
            {
                List<string> CtaMenores = GetCuentasMenores(sCuenta).Where(c => !aListaItem.Contains(c)).ToList();
                aListaItem.AddRange(CtaMenores);
            }
            return aListaItem;
        }        
        /// <summary>
        /// Returns the immediate parent code by trimming to the previous hierarchy length: 2 gives
        /// 1, 4 gives 2, 6 gives 4, 9 gives 6, 12 gives 9, 15 gives 12. Top-level and empty codes
        /// give an empty string, any other length gives null, and a null code throws
        /// NullReferenceException.
        /// </summary>
        public string ExtraerMayor(string Cuenta)
        {
            switch (Cuenta.Length)
            {
                    case 0: return string.Empty;
                    case 1: return string.Empty;
                    case 2: return StringHelper.Left(Cuenta, 1);
                    case 4: return StringHelper.Left(Cuenta, 2);
                    case 6: return StringHelper.Left(Cuenta, 4);
                    case 9: return StringHelper.Left(Cuenta, 6);
                    case 12: return StringHelper.Left(Cuenta, 9);
                    case 15: return StringHelper.Left(Cuenta, 12);
                    default: return null;
            }
        }
        /// <summary>
        /// Enum overload: passes the enum name to the string overload and wraps any failure once
        /// more in an ApplicationException.
        /// </summary>
        public List<string> GetCtasPorTipo(TipoCuentaEnum tipocuenta)
        {
            List<string> res = new List<string>();
            try
            {
                res = GetCtasPorTipo(tipocuenta.ToString());
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error consultando tipo de cuenta", ex);
            }
            return res;
        }
        /// <summary>
        /// Concatenates the accounts of each type in array order; an account assigned to several of
        /// the types appears once per type, since nothing removes duplicates.
        /// </summary>
        public List<string> GetCtasPorTipo(TipoCuentaEnum[] tipocuenta)
        {
            List<string> res = new List<string>();
            foreach (TipoCuentaEnum tct in tipocuenta)
            {
                res.AddRange(GetCtasPorTipo(tct));
            }
            return res;
        }
        /// <summary>
        /// Devuelve cuentas separadas por comas.
        /// </summary>
        public string GetCtasPorTipoJoin(TipoCuentaEnum tipocuenta)
        {
            var stringCtas = GetCtasPorTipo(tipocuenta);
            return string.Join(",", stringCtas.ToArray());           
        }
        /// <summary>
        /// Returns account IDs from the GetCtasSeleccion database routine for the type name and the
        /// primary enterprise, passing null as its second argument and applying no nocargarenfiltro
        /// filter.
        /// </summary>
        public List<string> GetCtasSeleccion(TipoCuentaEnum tipocuenta, int? longitud = null)
        {
            var res = new List<string>();
            try
            {
                res = DC.GetCtasSeleccion(tipocuenta.ToString(), null, DC.PrimaryEnterpriseID.ToString()).Select(c => c.cuentaID).ToList<string>();
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error consultando tipo de cuenta", ex);
            }
            return res;
        }
        /// <summary>
        /// True when CuentaID starts with some ctas.cuentaID whose tipocuentaEnum is one of the
        /// requested type names, so a type assigned to a parent account also covers its
        /// sub-accounts. With ctas holding "2205" typed CuentaPagarReal, the ID "22050501" matches.
        /// </summary>
        public bool CuentaPerteneceAlTipoEspecificado(string CuentaID, TipoCuentaEnum[] Tipos, bool MuestraExcep = true)
        {
            IEnumerable<string> TiposStr;            
            try
            {
                // Load pulls all ctas rows into the context, and the Local copy is kept in
                // LocalCtas so later calls filter in memory without another query.
                if (LocalCtas == null)
                {
                    DC.ctas.Load();
                    LocalCtas = DC.ctas.Local.ToList();
                }
                TiposStr = Tipos.Select(t => t.ToString());
                // A null CuentaID throws inside this lambda and surfaces as the
                // ApplicationException below.
                return LocalCtas.Where(c => CuentaID.StartsWith(c.cuentaID) & TiposStr.Contains(c.tipocuentaEnum)).Any();                
            }
            catch (Exception ex)
            {
                throw new ApplicationException("Error consultando pertenencia de cuenta a un tipo determinado.", ex);
            }
        }
        /// <summary>
        /// Single-type convenience overload of the array version.
        /// </summary>
        public bool CuentaPerteneceAlTipoEspecificado(string CuentaID, TipoCuentaEnum _TipoCuenta)
        {
            TipoCuentaEnum[] Tipos= { _TipoCuenta };
            return CuentaPerteneceAlTipoEspecificado(CuentaID, Tipos);
        }
        /// <summary>
        /// Checks the account against the foreign-currency type set in TiposCtaExtranjero.
        /// </summary>
        public bool CuentaTipoExtranjero(string CuentaID)
        {
            return CuentaPerteneceAlTipoEspecificado(CuentaID, TiposCtaExtranjero);
        }
        /// <summary>
        /// True when the account, or an ancestor prefix, is typed as a real payable or a real
        /// supplier payable.
        /// </summary>
        public bool EsCuentaXCP(string ctaID, bool MuestraExcep = true)
        {
            TipoCuentaEnum[] Tipos = { TipoCuentaEnum.CuentaPagarReal, TipoCuentaEnum.CuentaXPagarRealProveedor};
            return CuentaPerteneceAlTipoEspecificado(ctaID, Tipos, MuestraExcep);
        }
        /// <summary>
        /// Looks the account up in tarete by cuentaID and in tarica by ctareticaID; both queries
        /// run, a tarica row wins when both exist, and null is returned when neither matches. The
        /// caller receives the entity as object and must cast it.
        /// </summary>
        public object CuentaDeImpuestos(string cuentaID)
        {
            object cuenta = null;
            cuenta = DC.tarete.Where(imp => imp.cuentaID == cuentaID).FirstOrDefault();
            return DC.tarica.Where(imp => imp.ctareticaID == cuentaID).FirstOrDefault() ?? cuenta;
        }
        /// <summary>
        /// Balance of the account at the given date (time part removed) for the optional data area,
        /// using the current transaction enterprise ID; when the routine returns no row or a null
        /// balance the result is 0.
        /// </summary>
        public decimal GetSaldoCuenta(string cuentaID, DateTime PeriodoD,  string areadatosID=null)
        {
            return DC.GetSaldoCuenta(PeriodoD.Date,cuentaID,areadatosID, DC.CurrentTransactionStrEnterpriseID).FirstOrDefault()?.VrSaldoCuenta ?? 0;
        }

        public async Task<(int rows, List<itcontab> itemsupdate)> ReclasificarCuentas(string ctadestinoID, string ccostodestID, string ctaorigenID, string ccostooriID , string terceroID, DateTime? fechadesde, DateTime? fechahasta, string tipodocID, bool OnlyVerification, EntidadReclasificarPropiedadMovimientosEnum entidadReclasificar, int? DocumentID, string areaDatosOrigenID, string areaDatosDestinoID)
        {
            int rows = 0;
            string WhereCondition = String.Empty;
            List<object> Lparam = new List<object>();
            string sqlconsult = null;
            string strconsumov;
            // Account mode: {0} is the destination account, {1} the origin account and, when
            // given, {2} the destination cost center. EF Core raw SQL turns these {n} markers into
            // the same parameters as @pN.
            if (entidadReclasificar == EntidadReclasificarPropiedadMovimientosEnum.Cuenta)
            {
                string strsetCcosto = string.Empty;
                if (!string.IsNullOrEmpty(ccostodestID))
                {
                    strsetCcosto = ", itcontab.ccostoID = {2} ";
                }

                strconsumov = "UPDATE dbo.itcontab SET itcontab.cuentaID = {0} " + strsetCcosto + " FROM dbo.documento d INNER JOIN itcontab i ON d.id = i.documentID " +
                              " WHERE i.cuentaID = {1} ";
                sqlconsult = "SELECT COUNT(*) FROM dbo.documento d INNER JOIN itcontab i ON d.id = i.documentID " + "WHERE i.cuentaID = @p1 ";
                Lparam.Add(ctadestinoID);
                Lparam.Add(ctaorigenID);

                // paramindex tracks the next free parameter position. With a destination cost
                // center "X" and an origin cost center "Y", Lparam becomes [ctadestinoID,
                // ctaorigenID, "X", "Y"] and the filter reads " AND i.ccostoID = @p3".
                int paramindex = 2;
                if (!string.IsNullOrEmpty(ccostodestID))
                {
                    Lparam.Add(ccostodestID);
                    paramindex++;
                }
                if (DocumentID != null)
                {
                    WhereCondition += " AND i.documentID =  @p" + paramindex;
                    Lparam.Add(DocumentID.Value);
                    paramindex++;
                }



                if (!string.IsNullOrEmpty(ccostooriID))
                {
                    WhereCondition += " AND i.ccostoID =  @p" + paramindex;
                    Lparam.Add(ccostooriID);
                    paramindex++;
                }

                if (!string.IsNullOrEmpty(tipodocID))
                {
                    WhereCondition += " AND d.tipo =  @p" + paramindex;
                    Lparam.Add(tipodocID);
                    paramindex++;
                }
                if (!string.IsNullOrEmpty(terceroID))
                {
                    WhereCondition += " AND i.terceroID = @p" + paramindex;
                    Lparam.Add(terceroID);
                    paramindex++;
                }
                // Date bounds are adjusted with FechaConPrimerDia and FechaUltimoDia before
                // binding; ObtenerItemsDeContabilidad applies the same adjustment so that both
                // select the same items.
                if (fechadesde.HasValue)
                {
                    WhereCondition += " AND d.fecha >=  @p" + paramindex;
                    Lparam.Add(fechadesde.Value.FechaConPrimerDia());
                    paramindex++;
                }
                if (fechahasta.HasValue)
                {
                    WhereCondition += " AND d.fecha <=  @p" + paramindex;
                    Lparam.Add(fechahasta.Value.FechaUltimoDia());
                    paramindex++;
                }

                strconsumov = strconsumov + WhereCondition;
                sqlconsult = sqlconsult + WhereCondition;
            }
            else if (entidadReclasificar == EntidadReclasificarPropiedadMovimientosEnum.CentroCosto)
            {
                string strsetCuenta = string.Empty;
                if (ccostodestID != null)
                {
                    strsetCuenta = "UPDATE dbo.itcontab SET itcontab.ccostoID = {1} ";
                }

                strconsumov = $" {strsetCuenta} FROM dbo.documento d INNER JOIN itcontab i ON d.id = i.documentID ";
                sqlconsult = "SELECT COUNT(*) FROM dbo.documento d INNER JOIN itcontab i ON d.id = i.documentID ";

                Lparam.Add(ccostooriID);
                Lparam.Add(ccostodestID);

                int paramindex = 2;
                if (ccostooriID != null)
                {
                    WhereCondition += " WHERE i.ccostoID = @p" + paramindex;
                    Lparam.Add(ccostooriID);
                    paramindex++;
                }
                if (!string.IsNullOrEmpty(tipodocID))
                {
                    WhereCondition += " AND d.tipo = @p" + paramindex;
                    Lparam.Add(tipodocID);
                    paramindex++;
                }
                // In this mode the third-party filter uses the document's terceroID1, not the
                // item's terceroID, and a non-null empty string still adds the filter.
                if (terceroID != null)
                {
                    WhereCondition += " AND d.terceroID1 = @p" + paramindex;
                    Lparam.Add(terceroID);
                        paramindex++;
                }
                if (fechadesde.HasValue)
                {
                    WhereCondition += " AND d.fecha >= @p" + paramindex;
                    Lparam.Add(fechadesde.Value.FechaConPrimerDia());
                    paramindex++;
                }
                if (fechahasta.HasValue)
                {
                    WhereCondition += " AND d.fecha <= @p" + paramindex;
                    Lparam.Add(fechahasta.Value.FechaUltimoDia());
                    paramindex++;
                }

                strconsumov = strconsumov + WhereCondition;
                sqlconsult = sqlconsult + WhereCondition;
            }
            else
            {
                string strsetCuenta = string.Empty;
                if (ctadestinoID != null)
                {
                    strsetCuenta = ", itcontab.cuentaID = @p2";
                }


                strconsumov = $"UPDATE itcontab SET itcontab.areadatosID = @p0{strsetCuenta} FROM documento d INNER JOIN itcontab it ON d.id = it.documentID WHERE it.areadatosID = @p1";
                sqlconsult = "SELECT COUNT(*) FROM documento d INNER JOIN itcontab it ON d.id = it.documentID WHERE it.areadatosID = @p1";
                Lparam.Add(areaDatosDestinoID);
                Lparam.Add(areaDatosOrigenID);

                int paramindex = 2;
                if (ctadestinoID != null)
                {
                    Lparam.Add(ctadestinoID);
                    paramindex++;
                }

                if (!string.IsNullOrWhiteSpace(ctaorigenID))
                {
                    // Plain assignment works here because WhereCondition is still empty at this
                    // point in this branch.
                    WhereCondition =  " AND it.cuentaID = @p" + paramindex;
                    Lparam.Add(ctaorigenID);
                    paramindex++;
                }

                if (DocumentID != null)
                {
                    WhereCondition += $" AND it.documentID = {DocumentID.Value}";
                }

                if (!string.IsNullOrEmpty(tipodocID))
                {
                    WhereCondition = WhereCondition + " AND d.tipo = @p" + paramindex;
                    Lparam.Add(tipodocID);
                    paramindex++;
                }
                if (!string.IsNullOrEmpty(terceroID))
                {
                    WhereCondition = WhereCondition + " AND it.terceroID = @p" + paramindex;
                    Lparam.Add(terceroID);
                    paramindex++;
                }

                // Unlike the other modes, the dates are bound with their time part removed and are
                // not adjusted to the first or last day.
                if (fechadesde.HasValue)
                {
                    WhereCondition = WhereCondition + " AND d.fecha >= @p" + paramindex;
                    Lparam.Add(fechadesde.Value.Date);
                    paramindex++;
                }
                if (fechahasta.HasValue)
                {
                    WhereCondition = WhereCondition + " AND d.fecha <= @p" + paramindex;
                    Lparam.Add(fechahasta.Value.Date);
                    paramindex++;
                }

                strconsumov = strconsumov + WhereCondition;
                sqlconsult = sqlconsult + WhereCondition;

            }

            rows = 0;
            try
            {
                // The count runs with the full parameter list, including the destination values
                // that the COUNT text does not reference.
                if (OnlyVerification)
                {
                    rows = await DC.ExecuteDbCommandScalarAsync<int>(sqlconsult, Lparam.ToArray());
                    return (rows, null);
                }
                else
                {
                    //Obtenemos los items para saber cuales son los que hay que hacerle el cambio.
                    var itemsAfectados = await ObtenerItemsDeContabilidad(ctaorigenID, ccostooriID, terceroID, fechadesde, fechahasta, tipodocID, entidadReclasificar, DocumentID, areaDatosOrigenID);

                    rows = await DC.Database.ExecuteSqlRawAsync(strconsumov, Lparam.ToArray());
                    return (rows, itemsAfectados);
                }
            }
            catch (Exception ex)
            {
                // Any database or SQL error is wrapped in a plain Exception that keeps the cause
                // as its inner exception.
                throw new Exception("Error ejecutando el proceso para reclasificar movimiento", ex);
            }
        }
       

        /// <summary>
        /// Lists the itcontab rows that a ReclasificarCuentas call would change, applying in LINQ
        /// the same filters that the SQL uses for each mode. The join with documento keeps only
        /// items that belong to an existing document; an unknown mode returns null instead of a
        /// list.
        /// </summary>
        public async Task<List<itcontab>> ObtenerItemsDeContabilidad(string ctaorigenID, string ccostooriID , string terceroID , 
            DateTime? fechadesde, DateTime? fechahasta, string tipodocID, 
            EntidadReclasificarPropiedadMovimientosEnum entidadReclasificar, int? DocumentID, string areaDatosOrigenID) 
        {

            var itqry = DC.itcontab.Join(DC.documento, itcont => itcont.documentID, d => d.id, (itcont, d) => itcont);

            switch (entidadReclasificar)
            {
                case EntidadReclasificarPropiedadMovimientosEnum.Cuenta:

                    itqry = itqry.Where(itcont => itcont.cuentaID == ctaorigenID);

                    if (DocumentID != null)
                    {
                        itqry = itqry.Where(itc=> itc.documentID == DocumentID.Value);
                    }

                    if (!string.IsNullOrEmpty(ccostooriID))
                    {
                        itqry = itqry.Where(itc => itc.ccostoID == ccostooriID);
                    }

                    if (!string.IsNullOrEmpty(tipodocID))
                    {
                        itqry = itqry.Where(itc=> itc.documento.tipo == tipodocID);
                    }

                    if (!string.IsNullOrEmpty(terceroID))
                    {
                        itqry = itqry.Where(itc => itc.terceroID == terceroID);
                    }

                    if (fechadesde.HasValue)
                    {
                        itqry = itqry.Where(itc=> itc.documento.fecha >= fechadesde.Value.FechaConPrimerDia());
                    }
                    if (fechahasta.HasValue)
                    {
                        itqry = itqry.Where(itc => itc.documento.fecha <= fechahasta.Value.FechaUltimoDia());
                    }

                    break;
                // Cost-center filters mirror the SQL branch, including terceroID1 on the document
                // and the null-only check on terceroID.
                case EntidadReclasificarPropiedadMovimientosEnum.CentroCosto:
                    itqry = itqry.Where(itcont => itcont.ccostoID == ccostooriID);

                    if (!string.IsNullOrEmpty(tipodocID))
                    {
                        itqry = itqry.Where(itc => itc.documento.tipo == tipodocID);
                    }

                    if (terceroID != null)
                    {
                        itqry = itqry.Where(itc => itc.documento.terceroID1 == terceroID);
                    }

                    if (fechadesde.HasValue)
                    {
                        itqry = itqry.Where(itc => itc.documento.fecha >= fechadesde.Value.FechaConPrimerDia());
                    }

                    if (fechahasta.HasValue)
                    {
                        itqry = itqry.Where(itc => itc.documento.fecha <= fechahasta.Value.FechaUltimoDia());
                    }
                    break;
                // The origin data area arrives as a string and is converted to an int for the
                // comparison, so a non-numeric value fails here.
                case EntidadReclasificarPropiedadMovimientosEnum.AreaDatos:
                    itqry = itqry.Where(itcont => itcont.areadatosID == Convert.ToInt32(areaDatosOrigenID));

                    if (!string.IsNullOrWhiteSpace(ctaorigenID))
                    {
                        itqry = itqry.Where(itc=> itc.cuentaID == ctaorigenID);
                    }

                    if (DocumentID != null)
                    {
                        itqry = itqry.Where(itc => itc.documentID == DocumentID.Value);
                    }

                    if (!string.IsNullOrEmpty(tipodocID))
                    {
                        itqry = itqry.Where(itc => itc.documento.tipo == tipodocID);
                    }
                    if (!string.IsNullOrEmpty(terceroID))
                    {
                        itqry = itqry.Where(itc=> itc.terceroID == terceroID);
                    }

                    if (fechadesde.HasValue)
                    {
                        // Each date bound is reduced to midnight of its day, so the upper bound
                        // excludes documents dated later that same day.
                        itqry = itqry.Where(itc => itc.documento.fecha >= DateTime.Parse(fechadesde.Value.Date.ToString("d")));
                    }
                    if (fechahasta.HasValue)
                    {
                        itqry = itqry.Where(itc=> itc.documento.fecha <= DateTime.Parse(fechahasta.Value.Date.ToString("d")));
                    }

                    break;
                default:
                    return null;
            }
            return await itqry.ToListAsync();

        }

        public async Task<int> ReclasificarCuentaTablasRelacionadas(string ctaorigenID, string ctadestinoID)
        {
            // Both IDs are required because they are bound as @p0 and @p1 in every statement of
            // the batch.
            if (ctaorigenID == null) throw new ArgumentNullException("ctaorigen", "La cuenta de origen no puede ser nula");
            if (ctadestinoID == null) throw new ArgumentNullException("ctadestino", "La cuenta de destino no puede ser nula");

            List<InfoTableRelationsResult> TableRelations = DC.GetTableRelationsResults("cuenta", "dbo");
            string strconsumov = string.Empty;
            foreach (InfoTableRelationsResult ftable in TableRelations)
            {
                /*Excluimos itcontab ya que esta se trata por aparte, esta excluida en la consulta del procedimiento almacenado ya que esta dependencia es opcional*/
                if (ftable.FKTABLE_NAME == "itcontab") continue;

                string strestadoinventario = string.Format("UPDATE {0}.{1} SET {2}=@p0 WHERE {2}=@p1\r\n", ftable.FKTABLE_OWNER, ftable.FKTABLE_NAME, ftable.FKCOLUMN_NAME);

                // For cuentatipocuenta the update only runs when the destination account has no
                // rows there yet, so it does not gain entries it already has.
                if (ftable.FKTABLE_NAME == "cuentatipocuenta")
                {
                    strestadoinventario += $" AND NOT EXISTS(SELECT 1 FROM {ftable.FKTABLE_OWNER}.{ftable.FKTABLE_NAME} WHERE cuentaID=@p0)";
                }
                
                strconsumov += strestadoinventario;

            }
            // Parameter order matters: the destination goes to @p0 (SET) and the origin to @p1
            // (WHERE).
            return await DC.Database.ExecuteSqlRawAsync(strconsumov, ctadestinoID, ctaorigenID);
        }

        /// <summary>
        /// Cost-center version of the related-table move; itcontab is skipped because
        /// ReclasificarCuentas handles it, and ccosto's own references to itself are skipped too.
        /// No null checks are made on the IDs.
        /// </summary>
        public async Task<int> ReclasificarCcostosTablasRelacionadas(string ccostorigenID, string ccostodestinoID)
        {
            List<InfoTableRelationsResult> TableRelations = DC.GetTableRelationsResults("ccosto", "dbo");
            string strconsumov = string.Empty;
            foreach (InfoTableRelationsResult ftable in TableRelations)
            {
                if ((ftable.FKTABLE_NAME == "itcontab") | (ftable.FKTABLE_NAME == "ccosto"))
                {
                    continue;
                }

                string strestadoinventario = string.Format("UPDATE {0}.{1} SET {2}=@p0 WHERE {2}=@p1\r\n", ftable.FKTABLE_OWNER, ftable.FKTABLE_NAME, ftable.FKCOLUMN_NAME);
                strconsumov = strconsumov + strestadoinventario;
            }

            return await DC.Database.ExecuteSqlRawAsync(strconsumov, ccostodestinoID, ccostorigenID);
        }
        public async Task<int> ReclasificarAreaDatosTablasRelacionadas(string areaDatosOrigenID, string areaDatosDestinoID)
        {
            if (areaDatosOrigenID == null) throw new ArgumentNullException("areaDatosOrigen", "El area de datos de origen no puede ser nula");
            if (areaDatosDestinoID == null) throw new ArgumentNullException("AreaDatosdestino", "El area de datos destino no puede ser nula");

            List<InfoTableRelationsResult> TableRelations = DC.GetTableRelationsResults("areadatos", "dbo");
            string strconsumov = string.Empty;
            foreach (InfoTableRelationsResult ftable in TableRelations)
            {
                /*Excluimos itcontab ya que esta se trata por aparte, esta excluida en la consulta del procedimiento almacenado ya que esta dependencia es opcional*/
                if (ftable.FKTABLE_NAME == "itcontab") continue;

                string strestadoinventario = string.Format("UPDATE {0}.{1} SET {2}=@p0 WHERE {2}=@p1\r\n", ftable.FKTABLE_OWNER, ftable.FKTABLE_NAME, ftable.FKCOLUMN_NAME);

                strconsumov += strestadoinventario;

            }
            return await DC.Database.ExecuteSqlRawAsync(strconsumov, areaDatosDestinoID, areaDatosOrigenID);
        }

        /// <summary>
        /// Rebuilds cuentatipocuenta from scratch: deletes every row, then inserts each account and
        /// type pair from vwCtas0 whose type name matches an enumeracion row of tipoenum
        /// 'TipoCuentaEnum'. GROUP BY collapses duplicate pairs. Both statements run inside one
        /// transaction that is committed only after they succeed; if anything throws first,
        /// disposing the transaction without a commit leaves the table as it was.
        /// </summary>
        public async Task<int> ActualizarCuentatipocuenta()
        {
            using (var trans = UOW.DC.Database.BeginTransaction()) {
                string ConsultaDeACtualizacion =
                    $@"
                    DELETE FROM dbo.cuentatipocuenta

                    INSERT INTO dbo.cuentatipocuenta(idenum,cuentaID) 
                    SELECT  enum.idenum
		                    ,ctas.cuentaID
                    FROM vwCtas0 ctas inner join dbo.enumeracion enum on enum.idtexto=ctas.tipocuentaEnum
                    WHERE enum.tipoenum = 'TipoCuentaEnum'
                    GROUP BY enum.idenum, idtexto,cuentaID";
                await Task.Delay(1);
                // The row count returned covers both the DELETE and the INSERT in the batch.
                var rows = await DC.Database.ExecuteSqlRawAsync(ConsultaDeACtualizacion);
                trans.Commit();
                return rows;
            }

        }
    }
}
