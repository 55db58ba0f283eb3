using ERP.DAL.Core;
using ERP.DAL.Repositories;
using ERP.Entities;
using System;
using System.Linq;
using System.Threading.Tasks;
using Binapps.Common.Core.Extensions;
using System.Transactions;
using Microsoft.EntityFrameworkCore;
namespace ERP.DAL {
    public class PeriodoRepositoryEF : RepositoryEF<periodos> {

      
        public PeriodoRepositoryEF(UnitOfWorkEF uow) : base(uow) {}



        private bool OmitirPeriodoCerrado(int usuarioactual, int roleUsuario)
        {
            bool res = true;
            var resultpermiso = DC.permiso
                               .Where(p => p.operacionID == "GestionarDocsPeriodoCerrado"
                                      && (p.usuarioID == usuarioactual || p.usuarioID == roleUsuario))
                               .Select(p => new
                                       {
                                           p.usuarioID,
                                           p.crear,
                                           p.editar,
                                           p.eliminar,
                                       })
                               .FirstOrDefault();
            if (resultpermiso != null && resultpermiso.crear | resultpermiso.editar | resultpermiso.eliminar)
            {
                res = false;
            }
            return res;
        }


        /// <summary>
        /// Verifica si el periodo contable de un documento han sido bloqueado, en cuyo caso no debe permitirse realizar nuevas operaciones con el documento.
        /// </summary>
        /// <param name="periodoID"></param>
        /// <returns></returns>
        public virtual bool PeriodoCerrado(int periodoID)
        {
            bool res = false;
            int usuarioactual = DC.CurrentUserId;
            int roleUsuario = DC.CurrentUserRoleId;

            try
            {
                string psql = $"SELECT COUNT(*) FROM dbo.periodos WHERE cerrado=1 and id={periodoID}";
                if (DC.ExecuteDbCommandScalar<int>(psql) > 0)
                {
                    res = this.OmitirPeriodoCerrado(usuarioactual, roleUsuario);
                }
            }
            catch (Exception)
            {
                throw new ApplicationException("Error consultando estado del periodo contable del documento en el servidor");
            }


            return res;
        }

        /// <summary>
        /// Verifica si el periodo contable asociado a una fecha determinada han sido bloqueado, en cuyo caso no debe permitirse realizar nuevas operaciones con el documento.
        /// </summary>
        /// <param name="ano">Año del periodo contable.</param>
        /// <param name="mes">Número de mes en el sistema de calendario gregoriano sin conversiones.</param>
        /// <returns></returns>
        public virtual bool PeriodoCerrado(int ano, int mes)
        {
            bool res = false;

            // si estamos conectados con el local POS, siempre se devuelve false porque los periodos se controlan 
            // desde el servidor. El local POS no registra periodos
            if (DC.IsLocalPOS)
                return res;

            int usuarioactual = DC.CurrentUserId;
            int roleUsuario = DC.CurrentUserRoleId;

            try
            {
                string psql = $"SELECT COUNT(*) FROM dbo.periodos WHERE cerrado=1 and ano={ano.ToString()} and mes={mes} and empresaID={DC.CurrentTransactionEnterpriseID}";
                if (DC.ExecuteDbCommandScalar<int>(psql) > 0)
                {
                    res = this.OmitirPeriodoCerrado(usuarioactual, roleUsuario);
                }
            }
            catch (Exception)
            {
                throw new ApplicationException("Error consultando estado del periodo contable del documento en el servidor");
            }


            return res;
        }

        /// <summary>
        /// Verifica si el periodo contable asociado a una fecha determinada han sido bloqueado, en cuyo caso no debe permitirse realizar nuevas operaciones con el documento.
        /// </summary>
        /// <param name="fecha"></param>
        /// <returns></returns>
        public virtual async Task<bool> PeriodoCerradoAsync(DateTime fecha)
        {
            if (DC.IsLocalPOS)
                return false;

            int? periodoId = DC.periodos.Where(p => p.ano == fecha.Year && p.mes == fecha.Month && p.escierre == false
                                             && p.empresaID== DC.CurrentTransactionEnterpriseID)
                                       .Select(p => (int?) p.id)
                                       .SingleOrDefault();
            if (periodoId == null)
                return false;
            return await PeriodoCerradoAsync(periodoId.Value);
        }


        /// <summary>
        /// Verifica si el periodo contable de un documento han sido bloqueado, en cuyo caso no debe permitirse realizar nuevas operaciones con el documento.
        /// </summary>
        /// <param name="periodoID"></param>
        /// <returns></returns>
        public virtual async Task<bool> PeriodoCerradoAsync(int periodoID)
        {
            bool cerrado = false;
            int usuarioactual = DC.CurrentUserId;
            int roleUsuario = DC.CurrentUserRoleId;

            try
            {
                string psql = $"SELECT COUNT(*) FROM dbo.periodos WHERE cerrado=1 and id={periodoID}";
                if (await DC.ExecuteDbCommandScalarAsync<int>(psql) > 0)
                {
                    cerrado = this.OmitirPeriodoCerrado(usuarioactual, roleUsuario);
                }
            }
            catch (Exception)
            {
                throw new ApplicationException("Error consultando estado del periodo contable del documento en el servidor");
            }

            return cerrado;
        }
        /// <summary>
        /// Verifica si el Periodo Contable existe y si no es así genera dicho periodo
        /// </summary>
        /// <param name="Fecha">Fecha a comprobar</param>
        /// <param name="OC">contexto</param>
        /// <returns>*true* si existe el periodo</returns>
        public static bool VerificarExistePeriodo(DateTime Fecha, ERPContext OC)
        {
            return VerificarExistePeriodo(Fecha.Year, Fecha.Month, OC);
        }




        /// <summary>
        /// Verifica si el Periodo Contable existe y si no es así genera dicho periodo
        /// </summary>
        /// <param name="Ano">Año del periodo</param>
        /// <param name="mes">Mes del periodo</param>
        /// <param name="OC">contexto</param>
        /// <returns>*true* si existe el periodo</returns>
        public static bool VerificarExistePeriodo(int Ano, int mes, ERPContext OC)
        {


            if (!OC.periodos.Any(p => p.ano == Ano & p.mes == mes & p.empresaID== OC.CurrentTransactionEnterpriseID))
            {

                if (Ano < 1980)
                {
                    throw new ApplicationException($"Se detectó que se van a crear periodos para un año inválido para el sistema. El año inválido es: {Ano}");
                }

                using (TransactionScope tspInitTransaction = new TransactionScope())
                {
                    TransactionOptions oTransactionOptions = default(TransactionOptions);
                    oTransactionOptions.IsolationLevel = System.Transactions.IsolationLevel.ReadCommitted;

                    // se bloquea la tabla
                    if (OC.Database.ExecuteSqlRaw("SELECT TOP 1 id FROM periodos WITH(TABLOCKX)") == 0)
                    {
                        return false;
                    }

                    var query = OC.periodos.Where(p => p.ano == Ano & p.empresaID== OC.CurrentTransactionEnterpriseID)
                                             .Select(p => new
                                             {
                                                 anoPeriodo = p.ano,
                                                 mesPeriodo = p.mes,
                                                 escierrePeriodo = p.escierre,
                                             })
                                             .ToList();
                    for (int mesACrear = 1; mesACrear <= 12; mesACrear++)
                    {
                        if(!query.Any(t => t.anoPeriodo == Ano && t.mesPeriodo == mesACrear && t.escierrePeriodo == false))
                        {
                            var periodo = new periodos
                            {
                                ano = Ano,
                                mes = mesACrear,
                                empresaID = OC.CurrentTransactionEnterpriseID,
                                fecha = new DateTime(Ano, mesACrear, 1).FechaUltimoDia(),
                                cerrado = true,
                                escierre = false
                            };
                            OC.periodos.Add(periodo);

                        }
                        // al mismo tiempo si es diciembre se crea el periodo de cierre, que es donde se acumulan los movimientos de la cuenta resultado
                        if (mesACrear == 12 && !query.Any(t => t.anoPeriodo == Ano && t.mesPeriodo == mesACrear && t.escierrePeriodo == true))
                        {
                            var periodo = new periodos
                            {
                                ano = Ano,
                                mes = mesACrear,
                                empresaID = OC.CurrentTransactionEnterpriseID,
                                fecha = new DateTime(Ano, mesACrear, 1).FechaUltimoDia(),
                                escierre = true,
                                cerrado = true
                            };

                            // agregamos el periodo de cierre de diciembre
                            OC.periodos.Add(periodo);
                        }
                       

                    }

                    try
                    {
                        if (OC.SaveChanges() > 0)
                        {
                            tspInitTransaction.Complete();
                            return true;
                        }
                        else
                        {
                            return false;
                        }
                    }
                    catch (Exception ex)
                    {
                        // este error es grave, porque si se dá alguna excepción aqui, significa que la tabla de periodos esta mal estructurada
                        throw new Exception("Error creando nuevo periodo", ex);
                    }
                }
            }
            else
            {
                return true;
            }
        }

        /// <summary>
        /// Verifica si un documento esta intentando registrarse para una fecha futura
        /// </summary>
        /// <param name="fecha"></param>
        /// <returns></returns>
        public static bool DocumentoFechaFutura(DateTime fecha)
        {
            if (fecha.Date > DateTime.Now.Date.FechaUltimoDia())
                return true;
            else
            {
                return false;
            }
        }

        /// <summary>
        /// Devuelve la fecha de inicio del primer periodo registrado
        /// </summary>
        /// <returns></returns>
        public DateTime? PrimerPeriodo()
        {

            var resultADevolver = (DC.periodos.OrderBy(x => x.periodo)
                .Select(x => new {ano = x.ano, mes = x.mes}).FirstOrDefault());

            if (resultADevolver != null)
                return new DateTime(resultADevolver.ano, resultADevolver.mes, 1);
            else
            {
                return null;
            }
        }



        /// <summary>
        /// Devuelve el periodo que concuerda con la fecha indicada
        /// </summary>
        /// <param name="Fecha"></param>
        /// <returns></returns>
        public periodos ObtenerPeriodo(DateTime Fecha)
        {
            return DC.periodos
                     .Where(per => per.ano == Fecha.Year & per.mes == Fecha.Month & per.escierre == false
                                   & per.empresaID == DC.CurrentTransactionEnterpriseID)
                     .FirstOrDefault();
        }


        public virtual int GetPeriodoCierreAnualId(int ano)
        {

            int? periodoId = DC.periodos.Where(p => p.ano == ano && p.escierre && p.empresaID == DC.CurrentTransactionEnterpriseID)
                                             .Select(p => (int?) p.id)
                                             .SingleOrDefault();
            if (periodoId == null)
            {
                periodoId = DC.periodos.Where(p => p.ano== ano - 1 && p.escierre && p.empresaID == DC.CurrentTransactionEnterpriseID)
                    .Select(p => (int?) p.id)
                    .SingleOrDefault();
            }

            if (periodoId == null)
            {
                throw new ApplicationException($"No existe un periodo de cierre anual para el año: {ano} ni para el año {ano-1}");
            }

            return periodoId.Value;
        }


    }
}
