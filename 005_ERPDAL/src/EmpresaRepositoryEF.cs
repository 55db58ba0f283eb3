/*
 * Reads and updates data about the enterprise that the context marks as the current transaction
 * enterprise. Most instance methods filter DC's empresa set by CurrentTransactionEnterpriseID and
 * project only the columns they need. GetEmpresaQueryable is the shared base query that GetEmpresa
 * and GetInfoParaBanco build on. The static members take an ERPContext directly. CambiarPeriodo
 * first checks that the target period exists, then points the enterprise at it and saves, retrying
 * after concurrency conflicts while the command timeout is raised.
 */
using System;
using Microsoft.EntityFrameworkCore;
using ERP.Entities;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using ERP.DAL.Repositories;
using ERP.Entities.DTO.General;
using System.Linq.Expressions;
using System.Data;
using ERP.Entities.Results;
using ERP.DAL.Core;
using Fennetix.Common.Data.Core;
using Fennetix.Common.Serialization;
using ERP.Constants;
using ERP.Entities.Results.General;
using System.Data.Common;
using Microsoft.Data.SqlClient;

namespace ERP.DAL
{
    /// <summary>
    /// Repository of empresa rows; every query here goes through DC or a passed-in ERPContext.
    /// </summary>
    public class EmpresaRepositoryEF : RepositoryEF<empresa>
    {
        /// <summary>
        /// The unit of work is handed straight to the base repository.
        /// </summary>
        public EmpresaRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        /// <summary>
        /// Builds three lines: the full name, the short name, and the nit followed by a space and
        /// the check digit, so nit 900123 with digver 4 ends in "900123 4". It expects the current
        /// enterprise to exist, because a missing row leaves secuencia null before the
        /// concatenation.
        /// </summary>
        public static string NombreEmpresa(ERPContext OC)
        {
            var secuencia = (from emp in OC.empresa.Include(t => t.dptos) where emp.id == OC.CurrentTransactionEnterpriseID select new { emp.nombrec, emp.nombre, emp.nit, emp.digver }).FirstOrDefault();

            return secuencia.nombrec + "\r\n" + secuencia.nombre + "\r\n" + secuencia.nit + " " + secuencia.digver;
        }

        public DateTime PeriodoActual()
        {
            DateTime periodo = new();

            // Year and month come from the enterprise's periodo navigation, so only those two
            // columns are read.
            var enterprise = (from emp in DC.empresa where emp.id == DC.CurrentTransactionEnterpriseID select new { emp.periodo.ano, emp.periodo.mes }).FirstOrDefault();
            if (enterprise != null)
            {
                periodo = new DateTime(enterprise.ano, enterprise.mes, 1);
            }
            else
            {
                // With no enterprise row, it falls back to day 1 of the current month on the local
                // clock.
                periodo = new DateTime(DateTime.Now.Date.Year, DateTime.Now.Date.Month, 1);
            }

            return periodo;
        }

        public string ActividadEconomica()
        {
            // The inner join means a code is returned only if it also exists in actiecon;
            // otherwise the result is null.
            var actiecon = (from emp in DC.empresa
                            join ae in DC.actiecon on emp.actieconID equals ae.codigo
                            where emp.id == DC.CurrentTransactionEnterpriseID
                            select ae.codigo).FirstOrDefault();

            return actiecon;
        }

        /// <summary>
        /// Adds one month to day 1 of the stored period, so month 12 rolls over to month 1 of the
        /// next year. The enterprise row must exist because periodo is dereferenced directly.
        /// </summary>
        public DateTime PeriodoSiguiente()
        {
            var periodo = (from e in DC.empresa where e.id == DC.CurrentTransactionEnterpriseID select new { e.periodo.ano, e.periodo.mes }).FirstOrDefault();

            var PeriodoActual = new DateTime(periodo.ano, periodo.mes, 1);

            return PeriodoActual.AddMonths(1);
        }

        public string NitDeLaDian()
        {
            // nombrec is selected alongside nitdian, but only nitdian is returned.
            var resultado = (from emp in DC.empresa
                             where emp.id == DC.CurrentTransactionEnterpriseID
                             select new { emp.nitdian, emp.nombrec }).FirstOrDefault();

            return resultado.nitdian;
        }

        public ciudad CiudadEmpresa()
        {
            // Uses two round trips: first the city id, then the city together with its department.
            var ciudadID = (from emp in DC.empresa where emp.id == DC.CurrentTransactionEnterpriseID select emp.ciudadID).FirstOrDefault();
            if (ciudadID != null)
                return DC.ciudad.Include(t => t.dpto).Where(ciu => ciu.codigo == ciudadID).FirstOrDefault();

            // This null is returned when the enterprise has no city id or does not exist.
            return null;
        }

        public empresa GetEmpresa()
        {
            // Single throws unless exactly one enterprise matches the current id.
            return GetEmpresaQueryable().Single();
        }

        public IQueryable<empresa> GetEmpresaQueryable()
        {
            // Deferred query with departments included; callers can compose further joins onto it.
            return DC.empresa.Include(t => t.dptos).Where(emp => emp.id == DC.CurrentTransactionEnterpriseID);
        }

        public List<EmpresaDTO> GetEmpresasDTO()
        {
            // Returns the primary enterprise plus every enterprise whose parent is the primary
            // one. The inner join drops any enterprise without a matching city, and rows are not
            // tracked.
            return (from emp in DC.empresa.AsNoTracking()
                    join ciu in DC.ciudad.AsNoTracking() on emp.ciudadID equals ciu.codigo
                    where emp.id == DC.PrimaryEnterpriseID | emp.empresapadreID == DC.PrimaryEnterpriseID
                    select new EmpresaDTO
                    {
                        empresa = emp,
                        nomciudad = ciu.nombre
                    }).ToList();
        }

        public CompanyPriceSettingResult GetCompanyPriceSettingResult()
        {
            // Maps porcerenta onto CalcPrecioConRentabilidad; Single requires the current
            // enterprise to exist.
            CompanyPriceSettingResult empresaResult = DC.empresa.Where(emp => emp.id == this.DC.CurrentTransactionEnterpriseID).Select(emp => new CompanyPriceSettingResult
            {
                CalcPrecioConRentabilidad = emp.porcerenta,
                RedondeoPrecioAuto = emp.RedondeoPrecioAuto,
                FactorRedondPrecio = emp.FactorRedondPrecio,
                PredetPreciosPOS = emp.UtilizaPreciosPOS
            }).Single();

            // The formula is stored in paramconfig as XML-serialized text, so it is deserialized
            // before use.
            string formuladb = DC.paramconfig.Where(p => p.id == "FormulaRedondPrecios").Select(p => p.valor).SingleOrDefault();
            formuladb = XmlSerialization.Deserialize<string>(formuladb);
            if (string.IsNullOrEmpty(formuladb))
            {
                // A missing or empty setting falls back to the Redondmult_mas formula code.
                formuladb = FormulasRedondeo.Redondmult_mas.Codigo;
            }
            empresaResult.FormulaRedondPrecios = formuladb;

            return empresaResult;
        }

        public InfoEmpresaBancoDTO GetInfoParaBanco()
        {
            // The enterprise is joined to the tercero whose id equals its nit, and the bank's code
            // and name are looked up through bancofID. The result is null if no such tercero
            // exists.
            return (from emp in GetEmpresaQueryable()
                    join teremp in DC.tercero on emp.nit equals teremp.id
                    select new InfoEmpresaBancoDTO
                    {
                        empresaID = emp.id,
                        empresaKS = teremp.id,
                        digverempresa = emp.digver,
                        cuentabancaria = teremp.ctabancaria,
                        tipocuentabanc = teremp.tipoctabanco,
                        claseidempresa = teremp.claseid,
                        codigobanco = (from TERBANC in DC.tercero where teremp.bancofID == TERBANC.id select TERBANC.codigo).FirstOrDefault(),
                        nomtercerobanco = (from TERBANC in DC.tercero where teremp.bancofID == TERBANC.id select TERBANC.nombrecompleto).FirstOrDefault(),
                        tercerobancoID = teremp.bancofID
                    }).SingleOrDefault();
        }

        public async static Task<bool> CambiarPeriodo(DateTime Fecha, ERPContext OC)
        {
            // Only the year and month of Fecha are used; the day and the time are ignored.
            return await CambiarPeriodo(Fecha.Year, Fecha.Month, OC);
        }

        public static async Task<bool> CambiarPeriodo(int Ano, int mes, ERPContext OC)
        {
            try
            {
                // Returns false without changing anything when the requested period does not
                // exist.
                if (!PeriodoRepositoryEF.VerificarExistePeriodo(new DateTime(Ano, mes, 1), OC))
                {
                    return false;
                }

                // First throws if the current enterprise is missing, and the outer catch wraps
                // that error.
                var emp = OC.empresa.Include(t => t.periodo).First(t => t.id == OC.CurrentTransactionEnterpriseID);

                // Already on the requested period, so no save is needed.
                if (emp.periodo != null && emp.periodo.ano == Ano && emp.periodo.mes == mes && emp.periodo.empresaID == OC.CurrentTransactionEnterpriseID)
                {
                    return true;
                }

                // Kept so the default timeout can be put back after the save.
                var databaseTimeoutOriginalSeconds = OC.Database.GetCommandTimeout();
                // Override the timeout for this operation
                OC.Database.SetCommandTimeout(12000); // This is in seconds.
                bool intentarNuevamente = false;
                // Repeats the assignment and save until no concurrency exception occurs.
                do
                {
                    try
                    {
                        if (intentarNuevamente)
                        {
                            // La primera ves que se ejecuta no queremos asegurarnos que el contexto nuevo si lo leera,
                            // solo en el intento siguiente en el que ya ha demostrado que si aplica
                            if (emp.periodo != null && emp.periodo.ano == Ano && emp.periodo.mes == mes && emp.periodo.empresaID == OC.CurrentTransactionEnterpriseID)
                            {
                                return true;
                            }
                        }

                        // Only the non-closing period (escierre false) of that year and month is
                        // assigned.
                        emp.periodo = OC.periodos.First(p => p.ano == Ano && p.mes == mes && p.escierre == false && p.empresaID == OC.CurrentTransactionEnterpriseID);

                        await OC.SaveChangesNativeAsync(false);

                        intentarNuevamente = false;
                        // Restore the default command timeout
                        OC.Database.SetCommandTimeout(databaseTimeoutOriginalSeconds);
                    }
                    catch (DbUpdateConcurrencyException ex)
                    {
                        intentarNuevamente = true;
                        // Reloads the conflicting entry from the database, so the next pass can
                        // see whether another writer already set the requested period.
                        ex.Entries.Single().Reload();
                    }
                } while (intentarNuevamente);

                emp = null;
            }
            catch (Exception ex)
            {
                // Any failure, including those from the checks above, is rethrown with this
                // message and the original as its inner exception.
                throw new Exception("Error cambiando periodo", ex);
            }

            return true;
        }

        public List<EmpresaWPResult> GetEmpresaWPResults()
        {
            // Yields at most one row for the current enterprise. The logo source is limited to one
            // row and made optional with DefaultIfEmpty, so an enterprise without a logo is still
            // returned.
            return (from r in DC.empresa
                    from log in DC.logoempresa.Where(t => t.empresaID == DC.CurrentTransactionEnterpriseID).Take(1).DefaultIfEmpty()
                    where r.id == DC.CurrentTransactionEnterpriseID
                    select new EmpresaWPResult
                    {
                        // ano and mes are always 0 here rather than the stored period.
                        ano = 0,
                        cccontador = r.cccontador,
                        ccreplegal = r.ccreplegal,
                        ccrevfiscal = r.ccrevfiscal,
                        ciudadID = r.ciudadID,
                        contador = r.contador,
                        digver = r.digver,
                        direccion = r.direccion,
                        mes = 0,
                        nit = r.nit,
                        nombre = r.nombre,
                        nombrec = r.nombrec,
                        regimen = r.regimen,
                        replegal = r.replegal,
                        revfiscal = r.revfiscal,
                        telefono1 = r.telefono1,
                        telefono2 = r.telefono2,
                        telmovil = r.telmovil,
                        tipopuc = r.tipopuc,
                        tpcontador = r.tpcontador,
                        tprevfiscal = r.tprevfiscal,
                        ciudad = r.ciudad.nombre,
                        dpto = r.ciudad.dpto.nombre
                    }).ToList();
        }
    }
}
