using ERP.Entities.Results.ThirdParty;
using Microsoft.EntityFrameworkCore;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using System.Threading.Tasks;
using ERP.DAL.Repositories;

using ERP.Entities;

namespace ERP.DAL
{ 

    public class TerGrupoRepositoryEF : RepositoryEF<tergrupo>
    {

        public TerGrupoRepositoryEF(UnitOfWorkEF uow) : base(uow) { }


        public ObservableCollection<TerGrupoResult> GetTerGruposResults(string terceroID)
        {
            var colq = (from tg in DC.tergrupo
                        join gter in DC.grupoter on tg.grupoterID equals gter.codigo
                        where tg.terceroID == terceroID
                        select new { tg, gter }
                          ).OrderByDescending(q => q.tg.predet)
                .Select(q => new TerGrupoResult()
                {
                    grupoterID = q.tg.grupoterID,
                    id = q.tg.id,
                    nomgrupoter = q.gter.nombre,
                    predet = q.tg.predet,
                    secundario = q.tg.secundario,
                    terceroID = q.tg.terceroID
                }
                ).ToList();

            return new ObservableCollection<TerGrupoResult>(colq);
        }



    }//Fin Class





    public class TerVendRepositoryEF : RepositoryEF<tervend>
    {

        public TerVendRepositoryEF(UnitOfWorkEF uow) : base(uow) { }


        public ObservableCollection<ERP.Entities.Results.Sales.Customers.TerVendResult> GetTerVendsResults(string clienteID)
        {
            var colq = (from tv in DC.tervend
                        join vend in DC.tercero on tv.vendedorID equals vend.id
                        where tv.clienteID == clienteID                      
                        select new { tv, vend }
                          ).OrderByDescending(q => q.tv.predet)
                .Select(q => new ERP.Entities.Results.Sales.Customers.TerVendResult()
                {
                    clienteID = q.tv.clienteID,
                    fupdate = q.tv.fupdate,
                    id = q.tv.id,
                    nomvendedor = q.vend.nombrecompleto,
                    predet = q.tv.predet,                    
                    terceroext = q.tv.terceroext,
                    vendedorID = q.tv.vendedorID
                }
                ).ToList();

            return new ObservableCollection<ERP.Entities.Results.Sales.Customers.TerVendResult>(colq);
        }



        public async Task<tervend> GetTerVendByClienteVendedorAsync(string clienteId, string vendedorId)
        {
            return await this.DC.tervend.Where(tv => tv.clienteID == clienteId && tv.vendedorID == vendedorId).FirstOrDefaultAsync();
        }


    }//Fin Class




    public class TipodocRepositoryEF : RepositoryEF<tipodoc>
    {
        public TipodocRepositoryEF(UnitOfWorkEF uow) : base(uow) { }



        public async Task<tipodoc> GetTipdocForSalesA2B()
        {
            var ret = await this.DC.tipodoc.Where(td => td.codigo == "PE90").FirstOrDefaultAsync();
            if (ret == null)
            {
                throw new Exception($"El tipo de documento para aplicación de ventas A2B no se encontró.");
            }

            return ret;
        }

        public List<tipodoc> GetTipoDocsDisponibles(bool soloparanuevodoc = true, string clasedoc = null, string subtipodoc = null, bool asNoTracking = false)
        {

            IQueryable<tipodoc> q = this.DC.tipodoc.Where(td => td.inactivo == false).OrderBy(td => td.nombre);


            if (asNoTracking)
            {
                q = q.AsNoTracking().Select(q => q);
            }


            if (!string.IsNullOrEmpty(clasedoc))
            {
                q = q.Where(td => td.clasedoc == clasedoc);
            }

            if (!string.IsNullOrEmpty(subtipodoc))
            {
                q = q.Where(td => td.subtipodoc == subtipodoc);
            }


            q = q.Where(td => DC.AllowedDataAreasForCurrentUser.Contains(td.areadatosID));



            var qList = q.ToList<tipodoc>();

            IEnumerable<tipodoc> qListFiltrado = null;

            if (DC.CurrentUserIsAdministrator || DC.CurrentUserIsDbOwner || DC.CurrentUser == "dba")
            {
                //Devuelve lista sin tener en cuenta autorizacion

                qListFiltrado = qList;
            }
            else
            {

                //Aplica lógica de autorización
                qListFiltrado = qList.Where(tdp => string.IsNullOrEmpty(tdp.usucrea) || tdp.usucrea.ToLower().Split(',').Contains(DC.CurrentUser.ToLower()));

                if (!soloparanuevodoc)
                {
                    qListFiltrado = qListFiltrado.Union(qList.Where(tdp => string.IsNullOrEmpty(tdp.usumodi) || tdp.usumodi.ToLower().Split(',').Contains(DC.CurrentUser.ToLower())));
                }

                if (!soloparanuevodoc)
                {
                    qListFiltrado = qListFiltrado.Union(qList.Where(tdp => string.IsNullOrEmpty(tdp.usuimpre) || tdp.usuimpre.ToLower().Split(',').Contains(DC.CurrentUser.ToLower())));
                }
            }



            return qListFiltrado.OrderBy(fd => fd.codigo).Distinct().ToList();            
            
        }//Fin function






        public List<ERP.Entities.Results.Document.TipodocResult> GetTipodocsResults(string tipodocID = null, string clasedoc = null, string palabrabusqueda = null, bool noInactivos = true)
        {
            IQueryable<tipodoc> q = this.DC.tipodoc
                .Where(t => t.empresaID == DC.CurrentTransactionEnterpriseID)
                .OrderBy(t => t.nombre);


            if (tipodocID != null)
            {
                q = q.Where(q => q.codigo == tipodocID);
            }
            if (clasedoc != null)
            {
                q = q.Where(q => q.clasedoc == clasedoc);
            }
            if (noInactivos)
            {
                q = q.Where(q => q.inactivo == false);
            }
            if (palabrabusqueda != null && !string.IsNullOrEmpty(palabrabusqueda))
            {
                q = q.Where(q => q.nombre.Contains(palabrabusqueda) || q.codigo.Contains(palabrabusqueda));
            }


            var qq = q.Select(q => new ERP.Entities.Results.Document.TipodocResult()
            {
                codigo = q.codigo,
                nombre = q.nombre,
                clasedoc = q.clasedoc,
                inactivo = q.inactivo,
                areadatosID = q.areadatosID
            }).ToList();



            string nomdoc = null;
            foreach (var tdr in qq)
            {
                try
                {
                    nomdoc = ERP.Constants.ClasesComprobante.Coleccion.Where(clad => clad.Codigo == tdr.clasedoc).FirstOrDefault().Nombre;
                    if (nomdoc != null) tdr.nomclasedoc = nomdoc;
                }
                catch (Exception)
                {
                    throw new System.ApplicationException($"No se encontro la clase {tdr.clasedoc} para el tipo {tdr.codigo} - {tdr.nombre}");
                }

            }


            return qq;
        }

        public tipodoc GetTipodocRCLegaPlanilla(string tipodocID)
        {
            if (string.IsNullOrEmpty(tipodocID))
            {
                throw new ArgumentNullException("No se ha definido el tipo de documento clase 'RC' con el cual realizar los recibos de caja automáticos");
            }

            return this.DC.tipodoc.SingleOrDefault(td => td.codigo == tipodocID);
        }

        public tipodoc GetTipodocDVLegaPlanilla(string tipodocID)
        {

            if (string.IsNullOrEmpty(tipodocID))
            {
                throw new ArgumentNullException("No se ha definido el tipo de documento clase 'DV' con el cual realizar las devoluciones en venta automáticas");
            }

            return this.DC.tipodoc.SingleOrDefault(td => td.codigo == tipodocID);

        }


        public List<ERP.Entities.Results.Document.ClaseDocResult> GetClaseDocsResults(ERP.Lic.Applications typeApplication, string codigoID = null)
        {
            IEnumerable<ERP.Constants.ClaseComprobante> q = ERP.Constants.ClasesComprobante.Coleccion
                .Where(clad => clad.Aplicaciones.Split(',').Contains(typeApplication.ToString()))
                .OrderBy(CL => CL.Nombre)
.ToList()
            .OrderBy(t => t.Nombre);


            if (codigoID != null)
            {
                q = q.Where(q => q.Codigo == codigoID);
            }

            return q
            .OrderBy(q => q.Nombre)
            .Select(q => new ERP.Entities.Results.Document.ClaseDocResult()
            {
                codigo = q.Codigo,
                nombre = q.Nombre,
                grupo = q.Grupo
            }).ToList();
        }


        /// <summary>
        /// Retorna la consulta linq valida para realizar operaciones de existencia del consecutivo dado
        /// </summary>
        private IQueryable<string> ConsecutivoExistenteQuery(string tipodocID, decimal consecutivo)
        {
            string consectext = consecutivo.ToString().PadLeft(10, '0');

            //Consulta la existencia de un consecutivo dado
            return this.DC.documento.Where(d => d.tipo == tipodocID && d.numero == consectext).Select(d => d.numero);

        }


        /// <summary>
        /// Retorna la consulta linq valida para realizar operaciones de existencia del consecutivo manual o Consecutivo automatico del tipodoc
        /// </summary>
        private IQueryable<string> ConsecutivoExistenteQuery(tipodoc tipoDoc, decimal consecutivoManual = -1)
        {
            decimal consecutivoText = 0;

            if (tipoDoc.consecman && consecutivoManual > -1)
            {
                consecutivoText = consecutivoManual;
            }
            else
            {
                consecutivoText = tipoDoc.consec;
            }

            //Consulta la existencia de un consecutivo dado
            return this.ConsecutivoExistenteQuery(tipoDoc.codigo, consecutivoText);

        }








        /// <summary>
        /// Comprueba la existencia del consecutivo para el tipo de documento dado. Si tiene control automático utiliza el conscutivo del tipo de documento, 
        /// en caso de control manual de consecutivo usa el consecutivoManual enviado
        /// </summary>
        /// <param name="tipoDoc">Con la información del tipodoc y si el consecutivo será por control automático o manual</param>
        /// <param name="consecutivoManual">de tipo entero, Si tiene control automático enviar -1, y especificando el consecutivo</param>
        /// <returns> Retorna false si no existe el consecutivo, o true si ya existe el consecutivo</returns>
        public async Task<bool> ConsecutivoExistenteAsync(tipodoc tipoDoc, decimal consecutivoManual = -1)
        {
            if (await this.ConsecutivoExistenteQuery(tipoDoc, consecutivoManual).AnyAsync())
            {
                //Significa que ha encontrado consecutivos existentes
                return true;
            }

            return false;
        }

        /// <summary>
        /// Comprueba la existencia del consecutivo para el tipo de documento dado. Si tiene control automático utiliza el conscutivo del tipo de documento, 
        /// en caso de control manual de consecutivo usa el consecutivoManual enviado
        /// </summary>
        /// <param name="tipoDoc">Con la información del tipodoc y si el consecutivo será por control automático o manual</param>
        /// <param name="consecutivoManual">de tipo entero, Si tiene control automático enviar -1, y especificando el consecutivo</param>
        /// <returns> Retorna false si no existe el consecutivo, o true si ya existe el consecutivo</returns>
        public bool ConsecutivoExistente(tipodoc tipoDoc, decimal consecutivoManual = -1)
        {
            if (this.ConsecutivoExistenteQuery(tipoDoc, consecutivoManual).Any())
            {
                //Significa que ha encontrado consecutivos existentes
                return true;
            }

            return false;
        }


        /// <summary>
        /// Comprueba la existencia del consecutivo dado para el tipo de documento indicado
        /// </summary>
        /// <param name="tipodocID">Código del tipo de documento</param>
        /// <param name="consecutivo">Consecutivo a comprobar</param>
        /// <returns> Retorna false si no existe el consecutivo, o true si ya existe el consecutivo</returns>
        public bool ConsecutivoExistente(string tipodocID, decimal consecutivo)
        {
            if (this.ConsecutivoExistenteQuery(tipodocID, consecutivo).Any())
            {
                //Significa que ha encontrado consecutivos existentes
                return true;
            }

            return false;
        }


    }//Fin Class





















}//END NS
