#pragma warning disable CS8602
#pragma warning disable CS8600
#pragma warning disable CS8604
#pragma warning disable CS8629

using Fennetix.Common.Core;
using Microsoft.EntityFrameworkCore;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using ERP.DAL;
using ERP.Entities;
using ERP.Entities.DTO;

namespace ERP.DAL
{
    /// <summary>
    /// Repository for horaslab entities; it works through the inherited DC context and UOW unit of
    /// work and mixes raw SQL statements with tracked entity changes.
    /// </summary>
    public class HorasLabRepositoryEF: Repositories.RepositoryEF<horaslab>
    {
        public HorasLabRepositoryEF(Repositories.UnitOfWorkEF uow) : base(uow) { }   
       
        /// <summary>
        /// Lists one DTO per contract whose estado is not "R", as a blank template: hours, novelty
        /// and salary-history fields are null, and both dates are the period's dates.
        /// </summary>
        public List<Entities.DTO.Payroll.HorasLabDTO> GetContratoHorasLabDTO(int periodonomiID)
        {
            // Only the period's start and end dates are read; SingleOrDefault throws if more than
            // one period matches the id.
            var pn = DC.periodonomi.Where(per => per.id == periodonomiID).Select(per => new
            {
                fechainicio = per.fechainicio,
                fechafin = per.fechafin
            }).SingleOrDefault();

            // The employee name comes through the contract's tercero1 navigation, so the
            // projection runs as one query over the contracts.
            return DC.contrato.Where(con => con.estado != "R").Select(con => new Entities.DTO.Payroll.HorasLabDTO
            {
                empresaID = con.empresaID,
                periodonomiID = periodonomiID,
                ContratoID = con.id,
                horaentrada = null,
                horasalida = null,
                canthoraslab = null,
                fechainicio = pn.fechainicio,
                fechafin = pn.fechafin,
                numcontrato = con.numcontrato,
                terceroID = con.terceroID,
                nomter = con.tercero1.nombrecompleto,
                conceptonovID = null,
                histosalarioID = null
            }).ToList();
        }
        /// <summary>
        /// Returns the stored rows of one contract in one period, joined to their contract; because
        /// it is an inner join, rows whose contract is missing do not appear.
        /// </summary>
        public List<Entities.DTO.Payroll.HorasLabDTO> GetContratoHorasLabDTO(int periodonomiID, int contratoID)
        {
            var pn = DC.periodonomi.Where(per => per.id == periodonomiID).Select(per => new
            {
                fechainicio = per.fechainicio,
                fechafin = per.fechafin
            }).SingleOrDefault();

            return DC.horaslab.Where(hl => hl.periodonomiID == periodonomiID && hl.contratoID == contratoID).Join(DC.contrato, hl => hl.contratoID, con => con.id, (hl, con) => new Entities.DTO.Payroll.HorasLabDTO
            {
                empresaID = con.empresaID,
                periodonomiID = periodonomiID,
                ContratoID = con.id,
                horaentrada = hl.horaentrada,
                horasalida = hl.horasalida,
                canthoraslab = hl.canthoraslab,
                fechainicio = pn.fechainicio, 
                fechafin = pn.fechafin,
                numcontrato = con.numcontrato,
                terceroID = con.terceroID,
                nomter = con.tercero1.nombrecompleto,
                conceptonovID = hl.conceptonovID,
                conceptonov = hl.conceptonov,
                histosalarioID = hl.histosalarioID
            }).ToList();
            
        }

        /// <summary>
        /// Rebuilds base hours for the listed contracts in one period. It first clears old rows,
        /// then asks GetNomiSalarioBase for salary-history segments and inserts one row per segment
        /// of this period. Each row's dates are clipped to the period.
        /// </summary>
        public void FnCrearHorasLaboralesBase(int mesesPromediar, 
                                              bool validarHorasMaximasxQuincenaOPeriodo,
                                              int periodonomiID, 
                                              List<Entities.DTO.Payroll.ContratoDTO> contratosTodoDTO, 
                                              bool Reconstruir = false)
        {
            var pn = DC.periodonomi.Where(per => per.id == periodonomiID).SingleOrDefault();

            // Months to average default to six: 0 or -3 become 6, while 3 stays 3.
            mesesPromediar = mesesPromediar > 0 ? mesesPromediar : 6;


            if (Reconstruir)
            {
                // A full rebuild deletes every row of the period, including rows linked to novelty
                // concepts and rows of contracts not in the list.
                DC.Database.ExecuteSqlRaw("Delete from th.horaslab WHERE periodonomiID={0} ", new Object[] { periodonomiID });
            }
            else
            {
                string conList = "";
                // Contract ids are sent as one comma-joined parameter, for example ids 4, 9 and 12
                // become "4,9,12", and string_split turns them back into rows on the server.
                conList = string.Join<int>(",", contratosTodoDTO.Select(t => t.id).ToArray());
                
                // Without a rebuild, only rows that have no conceptonovID are deleted, so novelty
                // rows survive.
                DC.Database.ExecuteSqlRaw("Delete from th.horaslab WHERE periodonomiID={0} and contratoID in(select value from string_split({1},','))  and conceptonovID is null", 
                                          new Object[] { periodonomiID,conList });
                // Surviving novelty rows have their hours reset to their concept's hours negated,
                // so a concept of 16 hours gives -16.
                DC.Database.ExecuteSqlRaw("update th.horaslab set canthoraslab = cnov.horas * -1 from th.conceptonov cnov inner join th.horaslab hl on hl.conceptonovID = cnov.id WHERE hl.periodonomiID={0} and cnov.contratoID in(select value from string_split({1},',')) ",
                                          new Object[] { periodonomiID, conList });
            }
            // The year and month of the period start select the salary data that
            // GetNomiSalarioBase averages.
            var FechaIniPeriodo = pn.fechainicio.Date;
            int Año = FechaIniPeriodo.Year;
            int Mes = FechaIniPeriodo.Month;
            // This counter grows for every salary row of every contract, including rows of other
            // periods, because it is incremented before the period check below.
            int conCountGrupos = 0;
            string InsertSQL = "";
            List<Entities.Results.NomiSalarioBase_Result> listAux =  DC.GetNomiSalarioBase(Año, Mes, mesesPromediar, null, pn.id, DC.CurrentTransactionStrEnterpriseID, validarHorasMaximasxQuincenaOPeriodo).ToList();

            foreach (var con in contratosTodoDTO)
            {
                // Salary rows are matched to each contract in memory from the single list fetched
                // above.
                var horasContrato = listAux.Where(t => t.contratoID == con.id).ToList();
                
                if (horasContrato.Count > 0)
                {
                    foreach (var HistoSal in horasContrato)
                    {
                        conCountGrupos++;
                        // Only segments of the current period produce SQL; rows of other periods
                        // only move the counter.
                        if (HistoSal.periodonomiID == periodonomiID)
                        {
                            // The row spans the later of period start and salary start, up to the
                            // earlier of period end and salary end. For a period of days 1–15 and
                            // salary from day 5 with no end inside, the range is 5 to 15. A null
                            // salary date compares as false, so the period date stays.
                            string tdesde = HistoSal.fechainiciopn.Value.ToString("yyyy/MM/dd");
                            string thasta = HistoSal.fechafinpn.Value.ToString("yyyy/MM/dd");
                            if (HistoSal.fechadesdehs > HistoSal.fechainiciopn)
                                tdesde = HistoSal.fechadesdehs.Value.ToString("yyyy/MM/dd");

                            if (HistoSal.fechahastahs < HistoSal.fechafinpn)
                                thasta = HistoSal.fechahastahs.Value.ToString("yyyy/MM/dd");

                            decimal valor = HistoSal.horas.Value;
                            decimal decVal = HistoSal.horas.Value;
                            int int1 = (int)HistoSal.horas.Value;
                            double dou1 = ((double)HistoSal.horas.Value - int1);
                            // dou2 adds the integer part and the fractional part back together, so
                            // 7.5 hours gives 7 + 0.5 = 7.5. It is written with the invariant
                            // culture so the SQL always gets '.' as the decimal separator.
                            double dou2 = int1 + dou1;

                            // The first fragment has no "union all" prefix, so the text starts
                            // with a plain select.
                            if (conCountGrupos == 1)
                            {
                                InsertSQL = InsertSQL + $"select {con.id}," +
                                                        $"cast('{tdesde}' as date), " +
                                                        $"cast('{thasta}' as date), " +
                                                        $"{dou2.ToString(CultureInfo.InvariantCulture)},{periodonomiID}," +
                                                        $"{con.EmpresaID}," +
                                                        $"{HistoSal.histosalarioID} ";
                            }
                            else //Proceso de unión de sql
                            {
                                // When the running count equals the number of contracts, the
                                // fragment is appended without the "union all" prefix.
                                if (contratosTodoDTO.Count == conCountGrupos)
                                {
                                    InsertSQL = InsertSQL + $"select {con.id}," +
                                                            $"cast('{tdesde}' as date), " +
                                                            $"cast('{thasta}' as date), " +
                                                            $"{dou2.ToString(CultureInfo.InvariantCulture)},{periodonomiID}," +
                                                            $"{con.EmpresaID}," +
                                                            $"{HistoSal.histosalarioID} ";
                                }
                                else {
                                    // Other fragments are chained with "union all". Each one
                                    // yields seven columns in the insert's order: contract, start
                                    // date, end date, hours, period, company and salary history.
                                    InsertSQL = InsertSQL + $"union all select {con.id}," +
                                                            $"cast('{tdesde}' as date), " + 
                                                            $"cast('{thasta}' as date), " +
                                                            $"{dou2.ToString(CultureInfo.InvariantCulture)},{periodonomiID}," +
                                                            $"{con.EmpresaID}," +
                                                            $"{HistoSal.histosalarioID} ";
                                }
                            }
                        }
                    }
                }
            }
            // Nothing is inserted when no segment of this period was found.
            if(InsertSQL.Length>0)
            {
                // INSERT ... EXECUTE runs the built text as dynamic SQL on the server and inserts
                // its result. The start and end dates go into the horaentrada and horasalida
                // columns.
                DC.Database.ExecuteSqlRaw("Insert into th.horaslab(contratoID,horaentrada,horasalida,canthoraslab,periodonomiID,empresaID,histosalarioID)" +
                                          " execute({0})", new Object[] { InsertSQL });
                BulkSaveChanges(false);
            }


        }
        /// <summary>
        /// Método que calcula los dias a sumar cuando la fecha de inicio del contrato es superior a la 
        /// fecha de inicio del Periodo y la fecha de fin de contrato es null o superior a la FechaFIn del Periodo, 
        /// </summary>
        /// <param name="FechaIniContrato"> Fechainiciocontrato </param>
        /// <param name="FechaIniPeriodo">Fecinicioperiodo</param>
        /// <param name="FechaFinPeriodo">FecfinPeriodo</param>
        /// <param name="FechaFinContrato">FechaFinContratoH</param>
        /// <param name="pn">Periodonomi</param>
        /// <returns></returns>
        protected decimal SumarDiasAdicionales(DateTime FechaIniContrato, DateTime FechaIniPeriodo, DateTime FechaFinPeriodo, DateTime? FechaFinContrato, periodonomi pn, decimal horas)
        {
            // Returns 8 only when the contract starts after the period start and has no end, or
            // ends after the period end, and the period-length and month tests below pass; every
            // other case returns zero.
            if (FechaIniContrato > FechaIniPeriodo) //Contrato inicia luego de inicio del periodo
            {
                if (FechaFinContrato == null || FechaFinContrato > FechaFinPeriodo)  // Contrato no finaliza o finaliza luego de finalizar el periodo
                {
                    // The period must last at least 28 days by its periodicity, or start after day
                    // 15 of the month.
                    if (pn.periocidadnomina.dias >= 28 || FechaIniPeriodo.Day > 15)
                    {
                        // The month number, as text, is searched for inside this comma-separated
                        // string.
                        if ("1,3,5,7,8,10,12".Contains(FechaIniPeriodo.Month.ToString()))
                        {
                            return 8;
                        }
                        else
                        {
                            if (FechaIniPeriodo.Month == 2)
                            {
                                if (DateTime.IsLeapYear(FechaIniPeriodo.Year))
                                {
                                    return 8;
                                }
                            }
                        }
                    }
                }
            }
            return decimal.Zero;
        }

        /// <summary>
        /// Expected hours minus novelty hours: a shift of 8 hours, a periodicity of 15 days and 16
        /// novelty hours give 8 × 15 − 16 = 104. A null contract gives 0.
        /// </summary>
        public decimal FnTotalHotasLab(decimal TotalHorasNov,Entities.DTO.Payroll.ContratoDTO? contratoDTO)
        {
            decimal retorno = 0;
            if (contratoDTO != null)
            {
                retorno = (contratoDTO.HorasTurnoLaboral * contratoDTO.DiasPeriocidad) - TotalHorasNov;
            }
            return retorno;
        }
        /// <summary>
        /// Finds how a novelty applies, by contract, by payroll or generally, and calls
        /// FnCrearHorasLab for one concept or for each concept in the list.
        /// </summary>
        public void FnCrearHoraslabNovedades(int mesesParaPromediarLiquidacionesPrimas,
                                             List<Entities.DTO.Payroll.ContratoDTO> contratosTodoDTO,
                                             conceptonov Conceptonovp,
                                             int periodonomiID,
                                             List<Entities.DTO.Payroll.HistoSalarioDTO> histosalarioTodoDTO,
                                             List<Entities.DTO.Payroll.ConceptoNovDTO> conceptonovTodoDTO = null
            )
        {

            string claseaplicanovedad = null;
             
               
            // Work is done unless both the single concept is null and the list is null or empty.
            // The non-short-circuit & still evaluates the right side, which guards itself with ||.
            if (!(Conceptonovp == null & (conceptonovTodoDTO == null || conceptonovTodoDTO.Count == 0))) //Se verifica si el concepto es nulo, es una novedad aislada en nómina para que se creen las horas laborales.
            {
                // The list is used only when no single concept is given; if both are given, only
                // Conceptonovp is processed.
                if (Conceptonovp == null && conceptonovTodoDTO.Count > 0)
                {
                    foreach (var con in conceptonovTodoDTO)
                    {
                        // These checks use navigation properties and run in order, so a concept
                        // with both a contract and a payroll ends up as Nomina. A concept with
                        // neither ends up as General.
                        if (con.conceptonov.contrato != null) { claseaplicanovedad = Constants.ClaseNomiAplicaConcepto.Contrato.Codigo; };
                        if (con.conceptonov.nomina != null) { claseaplicanovedad = Constants.ClaseNomiAplicaConcepto.Nomina.Codigo; };
                        if ((con.conceptonov.nomina == null & con.conceptonov.contrato == null)) { claseaplicanovedad = Constants.ClaseNomiAplicaConcepto.General.Codigo; };

                        FnCrearHorasLab(mesesParaPromediarLiquidacionesPrimas, contratosTodoDTO, con.conceptonov, claseaplicanovedad, periodonomiID, histosalarioTodoDTO);
                    }
                } else
                {
                   
                // These checks use the foreign-key ids, and here the contract wins: a concept with
                // both ids stays Contrato, because the Nomina and General lines only apply when
                // contratoID is null.
                if (Conceptonovp.contratoID != null) { claseaplicanovedad = Constants.ClaseNomiAplicaConcepto.Contrato.Codigo; };
                if (Conceptonovp.nominaID != null) { if (Conceptonovp.contratoID == null) { claseaplicanovedad = Constants.ClaseNomiAplicaConcepto.Nomina.Codigo; } };
                if (Conceptonovp.nominaID == null) { if (Conceptonovp.contratoID == null) { claseaplicanovedad = Constants.ClaseNomiAplicaConcepto.General.Codigo; } };
                FnCrearHorasLab(mesesParaPromediarLiquidacionesPrimas,
                        contratosTodoDTO,
                        Conceptonovp,
                        claseaplicanovedad,
                        periodonomiID,
                        histosalarioTodoDTO
                        );
                }

            }
        }




        /// <summary>
        /// Writes negative horaslab rows for one novelty concept. Concepts whose class is in the
        /// excluded list, and unpaid license or suspension concepts of type Devengado, are skipped.
        /// Contract novelties replace their own earlier rows, and payroll or general novelties are
        /// repeated for each matching contract.
        /// </summary>
        protected void FnCrearHorasLab(int mesesParaPromediarLiquidacionesPrimas, 
                                       List<Entities.DTO.Payroll.ContratoDTO> contratosTodoDTO, 
                                       conceptonov Conceptonov, 
                                       string claseaplicanovedad, 
                                       int periodonomiID, 
                                       List<Entities.DTO.Payroll.HistoSalarioDTO> histosalarioTodoDTO = null)
        {
            // Only salary histories that start in the same year as the concept's period are
            // considered below.
            var Año = Conceptonov.periodonomi.fechainicio.Year;
            if (!UOW.ConceptoNominaRepo.NovedadesDeHorasNoAplicanParaHorasLab.Contains(Conceptonov.conceptonomina.clase)) //No crear por estas clases
            {
                if (Conceptonov.conceptonomina.clase == Constants.ClaseConceptoNomina.LicenciaSuspensionOComisionNoRemunerada.Codigo && Conceptonov.conceptonomina.tipo == Constants.TiposConceptoNomina.Devengado.Codigo)
                    return;
                if (claseaplicanovedad == Constants.ClaseNomiAplicaConcepto.Contrato.Codigo) //Procesa para novedades en contrato
                {
                    // Old rows are deleted only when the concept is new or changed in this
                    // context. A row is removed if it is linked to the concept, or if it has the
                    // same period and contract and its absolute hours equal the concept's hours.
                    if (DC.Entry(Conceptonov).State == EntityState.Added || DC.Entry(Conceptonov).State == EntityState.Modified)
                    {
                        DC.Database.ExecuteSqlRaw("Delete From th.horaslab where conceptonovID = {3} or (  periodonomiID={0} and contratoID={1}  and abs(canthoraslab) ={2}) ",
                                               new object[] { Conceptonov.periodonomiID, Conceptonov.contrato.id, Conceptonov.horas,Conceptonov.id });
                    }


                    // Selects the salary histories of the concept's contract that overlap the
                    // concept's period, sorted by start date, each paired with its contract DTO
                    // for hours per shift.
                    var histosalDTOs = (from hs in histosalarioTodoDTO
                                       join contratoDTO in contratosTodoDTO on hs.contratoID equals contratoDTO.id
                                       select new { hs,  contratoDTO})                                      
                                      .Where(c => c.hs.fechadesde.Year == Año && c.contratoDTO.id == Conceptonov.contratoID && c.hs.fechadesde <= Conceptonov.periodonomi.fechafin
                                      && c.hs.fechahasta >= Conceptonov.periodonomi.fechainicio).OrderBy(c => c.hs.fechadesde).Select(c=> new { c.hs.ID,c.hs.fechadesde,c.hs.fechahasta,c.hs.contratoID,c.hs.salariobasico, c.hs.histosalario.salariovariable,c.hs.histosalario.empresaID, c.hs.histosalario.auxtrans,c.hs.histosalario.salfacprest,c.contratoDTO }).ToList()
                                      ;

                    // Rows are created only for concepts with a period and a contract whose class
                    // is in NovedadesAfectanTiempoLaboral.
                    if (Conceptonov.periodonomiID != null && (Conceptonov.contrato != null && UOW.ConceptoNominaRepo.NovedadesAfectanTiempoLaboral.Contains(Conceptonov.conceptonomina.clase)))
                    {
                        DateTime? NovedadInicio = Conceptonov.fechadesde;
                        DateTime? NovedadFin = Conceptonov.fechahasta;
                        // With several salary histories, the novelty is split into one row per
                        // history. For example, with novelty days 10–20, history A ending on day
                        // 14 and history B starting on day 15, A gets 5 × 8 = -40 hours and B gets
                        // 6 × 8 = -48.
                        if (histosalDTOs.Count>1)
                        {
                            foreach (var histoSal in histosalDTOs)
                            {
                                horaslab hl = new horaslab()
                                {
                                    contratoID = (int)Conceptonov.contratoID,
                                    periodonomiID = Conceptonov.periodonomiID
                                };
                                decimal valor = 0;
                                // The row is added to the context first and its remaining fields
                                // are set afterwards on the tracked instance.
                                Add(hl);

                                hl.histosalarioID = histoSal.ID;
                            //Si la novedad inicia antes de la fecha del histórico de sal
                            hl.horaentrada = (histoSal.fechadesde < NovedadInicio) ? NovedadInicio : histoSal.fechadesde;

                            //Si la novedad finaliza antes de la fecha final del histórico de sal
                            hl.horasalida = (histoSal.fechahasta < NovedadFin) ? histoSal.fechahasta : NovedadFin;


                                // The day difference plus one counts both ends, so day 10 to day
                                // 14 is 5 days, which is multiplied by the contract's hours per
                                // shift.
                                valor = (DateHelper.DateDiff(DateHelper.DateInterval.Day, 
                                         (DateTime)hl.horaentrada, 
                                         (DateTime)hl.horasalida) + 1)
                                        * histoSal.contratoDTO.HorasTurnoLaboral;

                                hl.canthoraslab = valor * decimal.MinusOne;
                                    // A concept still in the Added state has no database key yet,
                                    // so the row is linked through the navigation property and
                                    // gets its key on save; otherwise the existing id is set
                                    // directly.
                                    if (DC.Entry(Conceptonov).State == EntityState.Added)
                                    {
                                        hl.conceptonov = Conceptonov;
                                    }
                                    else
                                    {
                                        hl.conceptonovID = Conceptonov.id;
                                    }
                            

                            }
                        }
                        else
                        {
                            // With one or no salary history, a single row covers the whole novelty
                            // with the concept's own hours, negated.
                            horaslab hl = new horaslab()
                            {
                                contratoID = (int)Conceptonov.contratoID,
                                periodonomiID = Conceptonov.periodonomiID
                            };
                            
                            Add(hl);
                            hl.horaentrada = NovedadInicio;
                            hl.horasalida = NovedadFin;
                            hl.canthoraslab = Conceptonov.horas * decimal.MinusOne;

                            if (DC.Entry(Conceptonov).State == EntityState.Added)
                            {
                                hl.conceptonov = Conceptonov;
                            }
                            else
                            {
                                hl.conceptonovID = Conceptonov.id;
                            }

                            if (histosalDTOs.Count > 0)
                            {
                                // Exactly one history exists in this branch, so SingleOrDefault
                                // returns its id.
                                hl.histosalarioID = histosalDTOs.Select(r => r.ID).SingleOrDefault();
                            }
                            else
                            {
                                hl.histosalarioID = null;
                            }
                            // Returning here skips the rest of the method, since the contract
                            // branch has nothing more to do.
                            return;
                        }


                       
                    }
                }
                else if (claseaplicanovedad == Constants.ClaseNomiAplicaConcepto.Nomina.Codigo || claseaplicanovedad == Constants.ClaseNomiAplicaConcepto.General.Codigo)
                {
                    // A payroll concept applies to the contracts of its payroll; a concept with no
                    // payroll applies to every contract in the list.
                    var nominaID = Conceptonov.nominaID;
                    var contratosDTOsList = contratosTodoDTO.Where(r => nominaID == null ? true : r.NominaID == nominaID).ToList();
                    if (contratosDTOsList != null)
                    {
                        foreach (var ca in contratosDTOsList)
                        {
                            // Earlier rows of this concept are deleted for each contract before
                            // new ones are added, whatever the concept's state.
                            DC.Database.ExecuteSqlRaw("Delete From th.horaslab where periodonomiID={0} and contratoID={1}  and conceptonovID ={2}",
                            new object[] { Conceptonov.periodonomiID, ca.id, Conceptonov.id });

                            // Unlike the contract branch, the overlap here is tested against the
                            // concept's own dates rather than the period's dates.
                            var histosalDTOs = (from hs in histosalarioTodoDTO
                                                join contratoDTO in contratosTodoDTO on hs.contratoID equals contratoDTO.id
                                                select new { hs, contratoDTO })
                                      .Where(c => c.hs.fechadesde.Year == Año && c.contratoDTO.id == ca.id && c.hs.fechadesde <= Conceptonov.fechahasta
                                      && c.hs.fechahasta >= Conceptonov.fechadesde).OrderBy(c => c.hs.fechadesde).Select(c => new { c.hs.ID, c.hs.fechadesde, c.hs.fechahasta, c.hs.contratoID, c.hs.salariobasico, c.hs.histosalario.salariovariable, c.hs.histosalario.empresaID, c.hs.histosalario.auxtrans, c.hs.histosalario.salfacprest, c.contratoDTO }).ToList()
                                      ;



                            if (UOW.ConceptoNominaRepo.NovedadesAfectanTiempoLaboral.Contains(Conceptonov.conceptonomina.clase))
                            {
                                DateTime? NovedadInicio = Conceptonov.fechadesde;
                                DateTime? NovedadFin = Conceptonov.fechahasta;
                                if (histosalDTOs.Count > 1)
                                {
                                    foreach (var histoSal in histosalDTOs)
                                    {
                                        // The period comes from the parameter here, not from the
                                        // concept.
                                        horaslab hl = new horaslab()
                                        {
                                            contratoID = ca.id,
                                            periodonomiID = periodonomiID
                                        };
                                        decimal valor = 0;


                                        //Si la novedad inicia antes de la fecha del histórico de sal
                                        hl.horaentrada = (histoSal.fechadesde < NovedadInicio) ? NovedadInicio : histoSal.fechadesde;

                                        //Si la novedad finaliza antes de la fecha final del histórico de sal
                                        hl.horasalida = (histoSal.fechahasta < NovedadFin) ? histoSal.fechahasta : NovedadFin;

                                        // Days are counted inclusively and multiplied by hours per
                                        // shift, then negated below, as in the contract branch.
                                        valor = (DateHelper.DateDiff(DateHelper.DateInterval.Day,(DateTime)hl.horaentrada,(DateTime)hl.horasalida)+1) * histoSal.contratoDTO.HorasTurnoLaboral;                                                                                                                                        

                                        hl.histosalarioID = histoSal.ID;
                                        hl.canthoraslab = valor * decimal.MinusOne;

                                        if (DC.Entry(Conceptonov).State == EntityState.Added)
                                        {
                                            hl.conceptonov = Conceptonov;
                                        }
                                        else
                                        {
                                            hl.conceptonovID = Conceptonov.id;
                                        }
                                        // Here the row is added only after all of its fields are
                                        // filled.
                                        Add(hl);


                                    }
                                }
                                else
                                {
                                    // A single row spans the novelty dates with the concept's
                                    // hours negated, linked to the first overlapping salary
                                    // history or to none.
                                    horaslab hl = new horaslab()
                                    {
                                        contratoID = ca.id,
                                        periodonomiID = periodonomiID
                                    };
                                    hl.horaentrada = NovedadInicio;
                                    hl.horasalida = NovedadFin;

                                    hl.canthoraslab = Conceptonov.horas * decimal.MinusOne;

                                    if (DC.Entry(Conceptonov).State == EntityState.Added)
                                    {
                                        hl.conceptonov = Conceptonov;
                                    }
                                    else
                                    {
                                        hl.conceptonovID = Conceptonov.id;
                                    }

                                    if (histosalDTOs.Count > 0)
                                    {
                                        hl.histosalarioID = histosalDTOs.Select(r => r.ID).FirstOrDefault();
                                    }
                                    else
                                    {
                                        hl.histosalarioID = null;
                                    }
                                    Add(hl);

                                }
                           
                           }
                      }                        
                    }
                }
            }
        }
    }
}
#pragma warning restore CS8602
#pragma warning restore CS8600
#pragma warning restore CS8604
#pragma warning restore CS8629
