/*
 * Reads documents for several workflows: verification of receipts and of RB, RM, BS, AB and SB
 * documents per vendedor, payment proposals for payroll and loan documents, electronic billing and
 * electronic payroll data, items to re-cost, and periodic contract documents. Most methods run EF
 * queries through DC and then adjust the projected result objects in memory, such as attaching
 * item or payment lines, scaling values by commission percentages, or blanking payroll lines with
 * no value. Each GenerarPropuestaPago method calls a PropuestaPago_GetDocsForPaymentProposal
 * overload, may apply garnishments through EmpleadoEF, resets flags and passes every row to
 * checkPayRollDocumentFromContrato. The periodicity methods build a DetalleDocumentoPeriocidad and
 * finish with its EjecutarAccion.
 */
using Binapps.Common.Core.Extensions;
using Binapps.Common.Data.Core;
using Binapps.Common.Data.Core.DbContextExtensions;
using Binapps.Common.Data.Core.DbContextExtensions.WhereLamdaExpressions;
using Binapps.Common.Data.Core.Repositories;
using Binapps.Common.DynamicLinq.OrderBy;
using Binapps.Common.Helpers;
using ERP.Constants;
using ERP.Entities;
using ERP.Entities.Consts;
using ERP.Entities.Results.Article;
using ERP.Entities.Results.Company;
using ERP.Entities.Results.Counterpart;
using ERP.Entities.Results.Document;
using ERP.Entities.Results.Inventory;
using ERP.Entities.Results.Payroll;
using ERP.Integration;
using ERP.Integration.Constants;
using Microsoft.EntityFrameworkCore;
using Microsoft.VisualBasic;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.Json;
using System.Threading.Tasks;
using Z.EntityFramework.Plus;
using static ERP.Entities.Results.Document.DocumentVerifierResult;

namespace ERP.DAL
{
    public partial class DocumentRepositoryEF : Repositories.RepositoryEF<documento>, Repositories.IDocumentoRepository
    {
        /// <summary>
        /// Joins each document to its ap rows, so a document yields one result per ap row. Rows are
        /// kept when the document is not voided, the PDF of DocumentoDeRecaudoCaja is not yet
        /// printed, vendedorID matches, and fecha is at most fechaFin. The tests pendientes &gt; 0
        /// and fecha &gt;= fechaIni are dropped when
        /// sincronizarRecaudosEnElCentroMovilidadConFechaServidor is true. For the
        /// CarteraRecaudoCentroMovilidad view, only rows with a positive signed value remain.
        /// </summary>
        public async Task<List<DocumentVerifierResult>> GetDocsForVerification(string tipodocpredetlegalizaRCEnAlmacen,DateTime fechaIni, DateTime fechaFin, string vendedorID, VistaVerificacionDocumento vistaVerificacionDocumento, bool sincronizarRecaudosEnElCentroMovilidadConFechaServidor = false) {

            var res = await (
                from d in DC.documento
                join ap in DC.ap on d.id equals ap.documentoID
                where
                    d.fecha <= fechaFin
                && d.anulado == false
                && !d.DocumentoDeRecaudoCaja.PrintedPdf
                && (d.pendientes > 0 || sincronizarRecaudosEnElCentroMovilidadConFechaServidor)
                && (vistaVerificacionDocumento == VistaVerificacionDocumento.CarteraRecaudoCentroMovilidad ?
                        ap.valor * (ap.tipocuenta == 'C' ? 1 : -1) > 0
                    : true)
                    && (d.fecha >= fechaIni || sincronizarRecaudosEnElCentroMovilidadConFechaServidor)
                    && (d.vendedorID == vendedorID)
                select new DocumentVerifierResult() { 
                    // valorperiodo keeps ap.valor when tipocuenta is 'C' and negates it for any
                    // other type, so valor 500 with 'D' gives -500.
                    id = d.id,
                    tipodocID = d.tipodocID,
                    comprobante = d.numeroprefijo,
                    fecha = d.fecha,
                    clienteID = ap.clienteID,
                    valorperiodo = ap.valor * (ap.tipocuenta == 'C' ? 1 : -1),
                    tipoImpresion = d.TipodocForma.formaprint,
                    legalizaenalmacen = d.TipodocForma.tipodoc.legalizaenalmacen,
                    tipodocpredetlegalizaRCEnAlmacen = tipodocpredetlegalizaRCEnAlmacen,
                    periodoperacionfinTraslado = d.fecha
                }).ToListAsync();

            // For other views, results printed as ReciboConsolidado or whose type has
            // legalizaenalmacen set get their itart and itfpago lines attached. Both kinds of line
            // are loaded in one batch query each for all such ids, not one query per document.
            if (!vistaVerificacionDocumento.Equals(VistaVerificacionDocumento.CarteraRecaudoCentroMovilidad))
            {
                // recaudoIds is a deferred sequence over res, and it is enumerated when each of
                // the two queries below is built.
                IEnumerable<int> recaudoIds = res.Where(d => d.tipoImpresion == (int)FormaImpresion.ReciboConsolidado || d.legalizaenalmacen == true).Select(d => d.id);

                var itarts = await (
                            from it in DC.itart
                            join d in DC.documento on it.documentID equals d.id
                            where recaudoIds.Contains(d.id)
                            select DocumentVerifierItartResult.LambdaExpression
                        ).ToListAsync();

                // The itfpago rows are read without tracking, because they are only projected into
                // result objects.
                var itartsItfpagos = await DC.itfpago.AsNoTracking()
                        .Where(itfp => recaudoIds.Contains(itfp.documentID))
                        .Select(DocumentVerifierItfpagoResult.Selector)
                        .ToListAsync();

                foreach (var d in res)
                {
                    if (d.tipoImpresion == (int)FormaImpresion.ReciboConsolidado || d.legalizaenalmacen == true)
                    {
                        // Lines are matched to their documents in memory by documentID, and both
                        // kinds of line go into the same ItartItfpagoResults list.
                        d.ItartItfpagoResults.AddRange(
                            from it in itarts
                            where it.documentID == d.id
                            select it
                        );

                        // When the ap row had no clienteID, the client is taken from the PlanPlazo
                        // of the document's first attached itart. Failing that, it comes from the
                        // document row itself, through a separate query per document.
                        if (d.clienteID == null) d.clienteID = itarts.Where(t => t.documentID == d.id).FirstOrDefault()?.PlanPlazo?.clienteID ?? DC.documento.SingleOrDefault(d2 => d2.id == d.id).clienteID;
                        d.ItartItfpagoResults.AddRange(
                            from itfp in itartsItfpagos
                            where itfp.documentID == d.id
                            select itfp
                        );

                    }

                    // For legalizaenalmacen documents with itemMediosPago set, valorperiodo
                    // becomes the sum of valor over all attached lines, so lines of 300 and 200
                    // make it 500 whatever ap said. Without itemMediosPago, a document with no
                    // Itarts list gets one synthetic line of quantity 1, IVA 0 and price
                    // valorperiodo, so line totals equal the document value.
                    if(d.legalizaenalmacen == true)
                    {
                        if (d.itemMediosPago)
                        {
                            decimal sumaFormasPago = d.ItartItfpagoResults.Sum(i => i.valor);
                            if (sumaFormasPago != d.valorperiodo)
                            {
                                d.valorperiodo = sumaFormasPago;
                            }
                        }
                        else
                        {
                            if (d.Itarts == null)
                            {
                                d.Itarts = new List<DocumentVerifierItartResult> { 
                                                            new DocumentVerifierItartResult{ 
                                                                        iva = 0, cantidad = 1, precio = d.valorperiodo
                                                                  } 
                                                        };
                            }
                        }
                    }
                }
            }

            return res;
        }
        /// <summary>
        /// Loads, in two steps, documents with tipodocID RB, RM, BS, AB or SB for one vendedor
        /// dated within fechaIni..fechaFin. The first query collects ids; the second loads headers
        /// and itart lines by those ids. Every result is marked legalizaenalmacen, and each ends
        /// with at least one line.
        /// </summary>
        public async Task<List<DocumentVerifierResult>> GetDocsForVerificationTraslados(DateTime fechaIni, DateTime fechaFin, string vendedorID, VistaVerificacionDocumento vistaVerificacionDocumento)
		{
            var trasladosIds = await (from d in DC.documento
                                      where
                                          d.fecha >= fechaIni && d.fecha <= fechaFin
                                      && d.anulado == false
                                      && d.vendedorID == vendedorID
                                      && !d.DocumentoDeTexto.StringCastWrapper().Contains("<Packages_Amount>0</Packages_Amount>")
                                      && !d.DocumentoDeTexto.StringCastWrapper().Contains("<factorconversion>0</factorconversion>")
                                      && (d.tipodocID == "RB" ||
                                          d.tipodocID == "RM" ||
                                          d.tipodocID == "BS" ||
                                          d.tipodocID == "AB" ||
									      d.tipodocID == "SB")
									  select d.id
                             ).ToListAsync();


			var res = await DC.documento.AsNoTracking()
                    .Where(d => trasladosIds.Contains(d.id))
                    .Select(d => new DocumentVerifierResult()
					{
						id = d.id,
						tipodocID = d.tipodocID,
						comprobante = d.prefijo + d.numero,
						fecha = d.fecha,
						clienteID = d.clienteID,
						clientedesc = d.cliente.razonsocial,
						legalizaenalmacen = true,
						periodoperacionfinTraslado = d.fecha
					}).ToListAsync();

            // Only four itart columns are read, into anonymous objects, and they are mapped to
            // DocumentVerifierItartResult in memory.
            var itartsEntidad = await DC.itart.AsNoTracking().Where(it=>trasladosIds.Contains(it.documentID))
                .Select(it=>new { documentoId = it.documentID, iva = it.iva, cantidad = it.cantidad, precio = it.precio })
                .ToListAsync();

            // itartsEntidadResult is a deferred LINQ-to-objects query, so each Where in the loop
            // below projects the loaded rows again and creates new objects for that document.
            var itartsEntidadResult = from it in itartsEntidad
                                      select new DocumentVerifierItartResult()
                                      {
                                          documentID = it.documentoId,
                                          iva = it.iva,
                                          cantidad = it.cantidad,
                                          precio = it.precio
										
									  };

			foreach (var entidad in res)
			{
				entidad.Itarts = itartsEntidadResult.Where(t => t.documentID == entidad.id).ToList();
                
				// A document with no itart rows gets a zero-price line of quantity 1 and IVA 0, so
				// consumers always find a line.
				if (entidad.Itarts.Count == 0)
				{
					entidad.Itarts.Add(new DocumentVerifierItartResult { iva = 0, cantidad = 1, precio = 0 });
				}
			}

			return res;
		}
        /// <summary>
        /// Builds payroll proposal rows from non-voided documents with tipoNomi 1, an empleadoID,
        /// valordev greater than valorded, and docNomi.fecha within Fecha1..Fecha2. A null or empty
        /// tipocuentabancaria becomes "0", and a missing fondoEmbargo percentage becomes 0.
        /// </summary>
        public async Task<List<DocumentoNominaResult>> PropuestaPago_GetDocsForPaymentProposal(DateTime Fecha1, DateTime Fecha2, string pAsunto, string pMensaje)
		{
			return await (
				from d in DC.documento
				where
					d.docNomi.fecha >= Fecha1 && d.docNomi.fecha <= Fecha2 &&
					d.anulado == false &&
					d.tipoNomi == 1 &&
					d.valordev > d.valorded &&
					d.empleadoID != null
				select new DocumentoNominaResult()
				{
					quincena = d.docNomi.quincena,
					tipodocID = d.tipodocID,
					fecha = d.docNomi.fecha,
					formapagoID = d.docNomi.formapagoID,
					comentarios = d.docNomi.comentarios,
					EmpleadoEntity = new EmpleadoResult()
					{
						id = d.empleadoID,
						bancoID = d.empleado.bancoID,
						nombrebanco = d.empleado.banco.nombre,
						tipocuentabancaria = d.empleado.tipocuentabancaria != null && d.empleado.tipocuentabancaria != "" ? d.empleado.tipocuentabancaria : "0",
						cuentabancaria = d.empleado.cuentabancaria,
						porcEmbargo = d.docNomi.fondoEmbargo.porcEmbargo ?? 0
					},
					valordev = d.valordev,
					valorsalida = d.valorsalida,
					valorded = d.valorded,
					pendientes = d.pendientes
				}).ToListAsync();
		}
		/// <summary>
		/// Applies the same filter and projection as the date-only tipoNomi 1 overload, also
		/// restricted to ids in IDs. An empty IDs list gives an empty result.
		/// </summary>
		public async Task<List<DocumentoNominaResult>> PropuestaPago_GetDocsForPaymentProposal(List<int> IDs, string pAsunto, string pMensaje, DateTime Fecha1, DateTime Fecha2)
		{
			return await (from d in DC.documento
						  where
							  IDs.Contains(d.id) &&
							  d.docNomi.fecha >= Fecha1 && d.docNomi.fecha <= Fecha2 &&
							  d.anulado == false &&
							  d.tipoNomi == 1 &&
							  d.valordev > d.valorded &&
							  d.empleadoID != null
						  select new DocumentoNominaResult()
						  {
							  quincena = d.docNomi.quincena,
							  tipodocID = d.tipodocID,
							  fecha = d.docNomi.fecha,
							  formapagoID = d.docNomi.formapagoID,
							  comentarios = d.docNomi.comentarios,
							  EmpleadoEntity = new EmpleadoResult()
							  {
								  id = d.empleadoID,
								  bancoID = d.empleado.bancoID,
								  nombrebanco = d.empleado.banco.nombre,
								  tipocuentabancaria = d.empleado.tipocuentabancaria != null && d.empleado.tipocuentabancaria != "" ? d.empleado.tipocuentabancaria : "0",
								  cuentabancaria = d.empleado.cuentabancaria,
								  porcEmbargo = d.docNomi.fondoEmbargo.porcEmbargo ?? 0
							  },
							  valordev = d.valordev,
							  valorsalida = d.valorsalida,
							  valorded = d.valorded,
							  pendientes = d.pendientes
						  }).ToListAsync();
		}
		/// <summary>
		/// Builds rows for tipoNomi 3 documents in the date range whose retencionclase equals
		/// ClaseRetencion and that have a clienteID and valordev above valorded. tiporetencion 1
		/// keeps documents whose docNomi.clienteID equals the document's clienteID; any other value
		/// keeps those where the two differ. Both branches take identity, activity, address and
		/// company name from the client's contacto, names and city from the linked empleado, and
		/// copy the printing arguments into every row.
		/// </summary>
		public async Task<List<DocumentoClientesResult>> PropuestaPago_GetDocsForPaymentProposal(DateTime Fecha1, DateTime Fecha2, int tiporetencion, int? ClaseRetencion,
			string pAsunto, string pMensaje, string CiudadEntrega, DateTime FechaExpedicion, string CiudadPago, int MediaCarta, string NitDIAN, string Titulo)
		{
			if (tiporetencion == 1)
			{
                return await DC.documento.AsNoTracking().Where(d => d.docNomi.fecha >= Fecha1 && d.docNomi.fecha <= Fecha2 &&
                            d.docNomi.clienteID == d.clienteID && d.anulado == false && d.tipoNomi == 3 &&
                            d.valordev > d.valorded && d.clienteID != null && d.retencionclase == ClaseRetencion)
                            .Select(d => new DocumentoClientesResult() {
                                quincena = d.docNomi.quincena,
                                fecha = d.docNomi.fecha,
                                formapagoID = d.docNomi.formapagoID,
                                comentarios = d.docNomi.comentarios,
                                ClienteEntity = new Integration.Dtos.Response.DIAN.Cliente_20Response()
                                {
                                    Identificacion = d.cliente.contacto.identidad,
                                    ActividadEconomica = d.cliente.contacto.actividadeconID,
                                    Apellido1 = d.empleado.apellido1,
                                    Apellido2 = d.empleado.apellido2,
                                    Nombre1 = d.empleado.nombre1,
                                    Nombre2 = d.empleado.nombre2,
                                    RazonSocial = d.cliente.razonsocial,
                                    TipoID = d.cliente.contacto.tipoidentidad,
                                    Departamento = d.empleado.ciudad.depto.deptoPais.nombreDepto,
                                    Municipio = d.empleado.ciudad.descripcion,
                                    Direccion = d.cliente.contacto.direccion
                                },
                                DatosFacturaElectronica = d.DatosFacturaElectronica,
                                pAsunto = pAsunto,
                                pMensaje = pMensaje,
                                CiudadEntrega = CiudadEntrega,
                                FechaExpedicion = FechaExpedicion,
                                CiudadPago = CiudadPago,
                                MediaCarta = MediaCarta,
                                NitDIAN = NitDIAN,
                                Titulo = Titulo,
                                valordev = d.valordev,
                                valorsalida = d.valorsalida,
                                valorded = d.valorded,
                                pendientes = d.pendientes
                            }).ToListAsync();
			}
			else
			{
                return await DC.documento.AsNoTracking().Where(d => d.docNomi.fecha >= Fecha1 && d.docNomi.fecha <= Fecha2
                            && d.docNomi.clienteID != d.clienteID
                            && d.anulado == false && d.tipoNomi == 3
                            && d.valordev > d.valorded
                            && d.clienteID != null
                            && d.retencionclase == ClaseRetencion)
                            .Select(d => new DocumentoClientesResult()
                            {
                                quincena = d.docNomi.quincena,
                                fecha = d.docNomi.fecha,
                                formapagoID = d.docNomi.formapagoID,
                                comentarios = d.docNomi.comentarios,

                                ClienteEntity = new Integration.Dtos.Response.DIAN.Cliente_20Response()
                                {
                                    Identificacion = d.cliente.contacto.identidad,
                                    ActividadEconomica = d.cliente.contacto.actividadeconID,
                                    Apellido1 = d.empleado.apellido1,
                                    Apellido2 = d.empleado.apellido2,
                                    Nombre1 = d.empleado.nombre1,
                                    Nombre2 = d.empleado.nombre2,
                                    RazonSocial = d.cliente.razonsocial,
                                    TipoID = d.cliente.contacto.tipoidentidad,
									Departamento = d.empleado.ciudad.depto.deptoPais.nombreDepto,
                                    Municipio = d.empleado.ciudad.descripcion,
                                    Direccion = d.cliente.contacto.direccion
                                },
                                DatosFacturaElectronica = d.DatosFacturaElectronica,
                                pAsunto = pAsunto,
                                pMensaje = pMensaje,
                                CiudadEntrega = CiudadEntrega,
                                FechaExpedicion = FechaExpedicion,
                                CiudadPago = CiudadPago,
                                MediaCarta = MediaCarta,
                                NitDIAN = NitDIAN,
                                Titulo = Titulo,
                                valordev = d.valordev,
                                valorsalida = d.valorsalida,
                                valorded = d.valorded,
                                pendientes = d.pendientes
                            }).ToListAsync();
            }
        }
		/// <summary>
		/// Builds rows for tipoNomi 2 documents with the same value, employee and date tests as the
		/// tipoNomi 1 overload. Each row also projects the employee's names, tipocontratoID and
		/// city description, but not porcEmbargo.
		/// </summary>
		public async Task<List<DocumentoNominaResult>> PropuestaPago_GetDocsForPaymentProposal(string pAsunto, string pMensaje, string ciudadID, DateTime fechaexpedicion, DateTime pFecha1, DateTime pFecha2)
		{
			return await (from d in DC.documento
						  where
							  d.docNomi.fecha >= pFecha1 && d.docNomi.fecha <= pFecha2
							  && d.anulado == false && d.tipoNomi == 2
							  && d.valordev > d.valorded && d.empleadoID != null
						  select new DocumentoNominaResult()
						  {
							  quincena = d.docNomi.quincena,
							  tipodocID = d.tipodocID,
							  fecha = d.docNomi.fecha,
							  formapagoID = d.docNomi.formapagoID,
							  comentarios = d.docNomi.comentarios,
							  EmpleadoEntity = new EmpleadoResult()
							  {
								  id = d.empleadoID,
								  tipocontratoID = d.empleado.tipocontratoID,
								  bancoID = d.empleado.bancoID,
								  nombrebanco = d.empleado.banco.nombre,
								  tipocuentabancaria = d.empleado.tipocuentabancaria != null && d.empleado.tipocuentabancaria != "" ? d.empleado.tipocuentabancaria : "0",
								  cuentabancaria = d.empleado.cuentabancaria,
								  apellido1 = d.empleado.apellido1,
								  apellido2 = d.empleado.apellido2,
								  nombre1 = d.empleado.nombre1,
								  nombre2 = d.empleado.nombre2,
								  ciudad = new CiudadResult()
								  {
									  descripcion = d.empleado.ciudad.descripcion
								  }
							  },
							  valordev = d.valordev,
							  valorsalida = d.valorsalida,
							  valorded = d.valorded,
							  pendientes = d.pendientes
						  }).ToListAsync();
		}
		/// <summary>
		/// Loads the verification row of one non-voided document with pendientes &gt; 0, from the
		/// first joined ap row, and returns null when there is none. It attaches one line, then
		/// scales line values by commission-retention percentages taken from docven rows with
		/// cartera 'C', a planpagoID, a vendedor other than "CAJA" and a percentage. Rounding is to
		/// whole units, away from zero.
		/// </summary>
		public async Task<DocumentVerifierResult> GetDocForVerification(int docId)
		{
            var res = await (
				from d in DC.documento
				join ap in DC.ap on d.id equals ap.documentoID
				where
					d.anulado == false
				&& (d.pendientes > 0)
				&& d.id == docId
				select new DocumentVerifierResult()
				{
					id = d.id,
					tipodocID = d.tipodocID,
					comprobante = d.numeroprefijo,
					fecha = d.fecha,
					clienteID = ap.clienteID,
					clientedesc = d.cliente.razonsocial,
					valorperiodo = ap.valor * (ap.tipocuenta == 'C' ? 1 : -1),
					codigoconcepto = d.tipodoc.conceptoID,
					legalizaenalmacen = d.TipodocForma.tipodoc.legalizaenalmacen,
					periodoperacionfinTraslado = d.fecha,
					tipoImpresion = d.TipodocForma.formaprint,
				}).FirstOrDefaultAsync();

            if (res == null) return res;

            IEnumerable<int> recaudoIds = new List<int>() { res.id };

            // int.Parse throws for a null or non-numeric conceptoID. When the parsed value is one
            // of the ITFP.Formas enum values, the first itfp row of the document is taken;
            // otherwise the first itart row is taken.
            var itarts = Enum.GetValues(typeof(ERP.Entities.Consts.Consts.ITFP.Formas)).Cast<int>().Contains(int.Parse(res.codigoconcepto)) ?
					  await (
						  from itfp in DC.itfp
						  where
							  recaudoIds.Contains(itfp.documentID)
						  select DocumentVerifierItfpagoResult.LambdaExpression
					  ).FirstOrDefaultAsync()
                      :
					  await (
						  from it in DC.itart
						  join d in DC.documento on it.documentID equals d.id
						  where
							  recaudoIds.Contains(d.id)
						  select DocumentVerifierItartResult.LambdaExpression
					  ).FirstOrDefaultAsync();

            res.Itarts.Add(itarts);

            var itfpagos = await DC.itfpago.AsNoTracking()
                            .Where(itfp => recaudoIds.Contains(itfp.documentID))
                            .Select(DocumentVerifierItfpagoResult.Selector)
                            .ToListAsync();

            // Each tuple holds documentoID, planpagoID and porcentcomisret. recaudoIds contains
            // only this document, so every tuple belongs to it.
            IEnumerable<(int?,string ,decimal)> vendedorConcepResultCuotas = await DC.docven
				.Where(dv => dv.cartera == 'C' && recaudoIds.Contains(dv.documentoID))
				.Select(dv => new { DocumentoID = dv.documentoID, dv.planpagoID, dv.documento.vendedorID, dv.porcentcomisret })
				.Where(dv => dv.planpagoID != null && dv.vendedorID != "CAJA" && dv.porcentcomisret != null)
				.Select(dv => ValueTuple.Create(dv.DocumentoID, dv.planpagoID, dv.porcentcomisret.Value))
				.ToListAsync();


            // cont counts lines whose document has any tuple. Each such line's ValorTotalSinRetFte
            // is multiplied by the percentage of the tuple whose planpagoID equals the line's
            // planpagoID, or by 100 when none does, after PorcAsMultiploDelTotal is applied to it.
            // SingleOrDefault throws if two tuples share that planpagoID.
            int cont = 0;
            foreach (var it in res.Itarts)
            {
                if (vendedorConcepResultCuotas.Any(t=>t.Item1 == it.documentID))
                {

                    var porcentcomisret = vendedorConcepResultCuotas.Where(dv => dv.Item2 == it.planpagoID).Select(dv => dv.Item3).DefaultIfEmpty(100).SingleOrDefault();
                    it.ValorTotalSinRetFte = (Convert.ToDecimal(Math.Round((double)it.ValorTotalSinRetFte * ((double)porcentcomisret).PorcAsMultiploDelTotal(), 0, MidpointRounding.AwayFromZero)));
                    cont++;
                }
            }

            // Runs only when no line was scaled above. Lines are paired with itfpago rows of the
            // same documentID through ZipForEach. A paired itfpago's valor and pendientecobrar are
            // scaled by the tuple whose planpagoID equals its aporteabono. Lines whose
            // PlanPlazo.aporteabono matches a tuple then have their ValorTotalSinRetFte scaled as
            // well.
            if (cont == 0)
            {
                DocumentVerifierItfpagoResult[][] dvr = res.Itarts.ZipForEach(itfpagos, (it, itf) => it.documentID == itf.documentID).ToArray();

                foreach (var x in dvr)
                {
                    if (vendedorConcepResultCuotas.Any(t => t.Item1 == x[0].documentID && t.Item2 == x[0].aporteabono))
                    {
                        x[0].valor = Convert.ToDecimal(Math.Round((double)x[0].valor * (double)vendedorConcepResultCuotas.Where(t => t.Item1 == x[0].documentID && t.Item2 == x[0].aporteabono).Select(t => t.Item3).Single().PorcAsMultiploDelTotal(), 0, MidpointRounding.AwayFromZero));
                        x[0].pendientecobrar = Convert.ToDecimal(Math.Round((double)x[0].pendientecobrar * (double)vendedorConcepResultCuotas.Where(t => t.Item1 == x[0].documentID && t.Item2 == x[0].aporteabono).Select(t => t.Item3).Single().PorcAsMultiploDelTotal(), 0, MidpointRounding.AwayFromZero));
                    }
                }

                for (int j = 0; j < res.Itarts.Count; j++)
                {
                    if (vendedorConcepResultCuotas.Any(t => t.Item1 == res.Itarts[j].documentID && t.Item2 == res.Itarts[j].PlanPlazo.aporteabono))
                    {
                        res.Itarts[j].ValorTotalSinRetFte = (Convert.ToDecimal(Math.Round((double)res.Itarts[j].ValorTotalSinRetFte * (double)vendedorConcepResultCuotas.Where(t => t.Item1 == res.Itarts[j].documentID && t.Item2 == res.Itarts[j].aporteabono).Select(t => t.Item3).Single().PorcAsMultiploDelTotal(), 0, MidpointRounding.AwayFromZero)));
                    }
                }
            }

            return res;
		}
		/// <summary>
		/// Single-document form of GetDocsForVerificationTraslados, without the type, vendedor or
		/// date filters. Here legalizaenalmacen is true only when idvalida is "ND". Returns null
		/// for a voided or unknown id. Otherwise Itarts holds the document's itart lines, or one
		/// zero-price line of quantity 1 when it has none.
		/// </summary>
		public async Task<DocumentVerifierResult> GetDocForVerificationTraslados(int docId)
		{

			var res = await (
				from d in DC.documento
				where 
					d.anulado == false					
				  && d.id == docId
                select new DocumentVerifierResult()
				{
					id = d.id,
					tipodocID = d.tipodocID,
					comprobante = d.prefijo + d.numero,
					fecha = d.fecha,
					clientedesc = d.cliente.razonsocial,
					legalizaenalmacen = d.idvalida == "ND",
					periodoperacionfinTraslado = d.fecha
				}).FirstOrDefaultAsync();

            if (res == null) return res;

            IEnumerable<int> trasladosIds = new List<int>() { res.id };

			var itartsEntidad = await DC.itart.AsNoTracking().Where(it => trasladosIds.Contains(it.documentID))
				.Select(it => new { documentoId = it.documentID, iva = it.iva, cantidad = it.cantidad, precio = it.precio })
				.ToListAsync();
                
			res.Itarts = (from it in itartsEntidad
						  select new DocumentVerifierItartResult()
						  {
							  documentID = it.documentoId, 
							  iva = it.iva, 
							  cantidad = it.cantidad, 
							  precio = it.precio
						  }).ToList();

			if (res.Itarts.Count == 0)
			{
                res.Itarts.Add(new DocumentVerifierItartResult { iva = 0, cantidad = 1, precio = 0 });
            }

			return res;
		}
        /// <summary>
        /// When buscarPorDocRela1ID is false, returns documents with pendientes &gt; 0 that are
        /// documentID itself or whose docRela1ID is documentID. When it is true, returns documents
        /// whose docRela1ID is documentID and whose tipodoc conceptoID is the numeric text of
        /// Transferencia, Efectivo or Cheque from ITFP.Formas, regardless of pendientes. Each row
        /// carries payment type, client and contract data, and all itart lines with article code,
        /// detail and type.
        /// </summary>
        public async Task<List<DocumentElectronicBillingResult>> GetDocsForElectronicBilling(int documentID, bool buscarPorDocRela1ID)
        {
            return await (from d in DC.documento
                          join t in DC.tipodoc on d.tipodocID equals t.id
                          where
                           (d.pendientes > 0 && (d.id == documentID || d.docRela1ID == documentID) && !buscarPorDocRela1ID) ||
                           (buscarPorDocRela1ID && d.docRela1ID == documentID && (t.conceptoID == ((int)Consts.ITFP.Formas.Transferencia).ToString() || t.conceptoID == ((int)Consts.ITFP.Formas.Efectivo).ToString() || t.conceptoID == ((int)Consts.ITFP.Formas.Cheque).ToString()))
                          select new DocumentElectronicBillingResult()
                          {
                              documentID = d.id,
                              DocumentoNumeroPrefijo = d.numeroprefijo,
                              fecha = d.fecha,
                              TCPagoID = d.tcpago.id,
                              TCPagoNombre = d.tcpago.descripcion,
                              DocRela1ID = d.docRela1ID,
                              DocumentNumero = d.numero,
                              DocumentPrefijo = d.prefijo,
                              Pendientes = d.pendientes,
                              CodigoConcepto = d.tipodoc.conceptoID,
                              ClienteId = d.clienteID,
                              ClienteID = d.clienteID,
                              ClienteKeyValueResult = new ClientKeyValueResult()
                              {
                                  razonsocial = d.cliente.razonsocial,
                                  ClienteId = d.cliente.id,
                                  contratoID = d.cliente.contratov.id,
                                  ContratoKeyValueResult = new ContratoKeyValueResult()
                                  {
                                      ContratoID = d.cliente.contratov.id,
                                  }
                              },
                              idvalida = d.idvalida,
                              ItartEntityResults = d.itarts.Select(it => new DocumentItartEntityWithResult()
                              {
                                  Itart = it,
                                  ArticuloKeyValueResult = new ERP.Entities.Results.Article.ArticuloKeyValueResult()
                                  {
                                      Codigo = it.articulo.codigo,
                                      Detalle = it.articulo.detalle,
                                      TipoArt = it.articulo.tipo
                                  }
                              })
                          }).ToListAsync();
        }
		/// <summary>
		/// Returns the document entity, its tipodoc clasedoc and only its itart lines with tipoit
		/// 0, each with article code, detail and type. reloadData is true by default and first
		/// detaches the cached document from DC, so values are reread. Returns null for an unknown
		/// id.
		/// </summary>
		public async Task<DocumentEntityWithResult> GetDocument(int documentID, bool reloadData = true)
		{
			if (reloadData) DC.DetachDocumento(documentID);
			return await (from d in DC.documento
					select new DocumentEntityWithResult() 
					{ 
						Documento = d,
						TipodocClasedoc = d.tipodoc.clasedoc,
						ItartEntityResults = (from it in d.itarts
											 let art = it.articulo
											 where it.tipoit == 0
											 select new DocumentItartEntityWithResult()
											 {
												 Itart = it,
												 ArticuloKeyValueResult = new ERP.Entities.Results.Article.ArticuloKeyValueResult()
												 {
													 Codigo = it.articulo.codigo,
													 Detalle = it.articulo.detalle,
													 TipoArt = it.articulo.tipo
												 }
											 })
					})
					.Where(d => d.Documento.id == documentID)
					.SingleOrDefaultAsync();									
		}
		/// <summary>
		/// Builds the electronic payroll payload for the newest unvalidated document with tipoNomi
		/// 13, print form 11 and the given subtipodoc, for one contract or for any when
		/// docNomiContratoId is -1. It loads the header, loads the itdoc lines, adjusts or blanks
		/// lines in memory and drops the blanked ones. It then adds payment lines, itarts,
		/// attachments, a payment-medium code, period dates and day counts chosen by tipoNomi.
		/// Returns null when no document matches.
		/// </summary>
		public async Task<DocumentForElectronicPayRollResult> GetDataForElectronicPayroll(int docNomiContratoId, string Subtipodoc)
		{
			// Take(1) after ordering by fecha descending picks the newest matching document.
			// hasSueldoMinimo is true for contract types "8", "9" and "11". valorSueldoMinimo is
			// valornominaminimo of preopera row 2 when preoriginal is 1, and of row 1 otherwise.
			List<DocumentForElectronicPayRollResult> documentForElectronicPayRollResults = await (from d in DC.documento
																								  where d.tipoNomi == 13
																								  && d.TipodocForma.formaprint == 11 && d.tipodoc.subtipodoc == Subtipodoc
																								  && d.idvalida == null
																								  && (docNomiContratoId == -1 || d.docNomi.contratoID == docNomiContratoId)
																								  orderby d.fecha descending
																								  select new DocumentForElectronicPayRollResult()
																								  {
																									  // deduccionesID is null when tipoDocumentoSoporte is
																									  // null. For "2" it is the employee novedad's
																									  // deduccionestic when the document has neither
																									  // deduction field, otherwise deduccionestic_id,
																									  // otherwise deduccionestic; other types fall back to
																									  // ns[0].deduccionest_id. tipoDocumentoSoporte
																									  // becomes "2" for "2" (null only when the employee
																									  // has no novedad value) and for "1" or "0" with a
																									  // deduccionestic_id. Other cases give "1", so "0"
																									  // without deduccionestic_id gives "1".
																									  contprefijo = d.numeroprefijo,
																									  deduccionesID = d.tipoDocumentoSoporte == null ? null :
																														(d.tipoDocumentoSoporte == "2" && d.deduccionestic == null && d.deduccionestic_id == null) ? d.docNomi.contrato.empleado.novedaded.deduccionestic :
																														(d.tipoDocumentoSoporte == "2" && d.deduccionestic_id != null) ? d.deduccionestic_id :
																														(d.tipoDocumentoSoporte == "2" && d.deduccionestic != null) ? d.deduccionestic :
																														DC.ns[0].deduccionest_id,
																									  tipoDocumentoSoporte = d.tipoDocumentoSoporte == null ? null :
																															(d.tipoDocumentoSoporte == "2" && d.deduccionestic == null && d.deduccionestic_id == null) ? d.docNomi.contrato.empleado.novedaded.deduccionestic == null ? null : "2" :
																															(d.tipoDocumentoSoporte == "2" && d.deduccionestic_id != null) ? "2" :
																															(d.tipoDocumentoSoporte == "2" && d.deduccionestic != null) ? "2" :
																															(d.tipoDocumentoSoporte == "1" && d.deduccionestic_id == null) ? "1" :
																															(d.tipoDocumentoSoporte == "1" && d.deduccionestic_id != null) ? "2" :
																															(d.tipoDocumentoSoporte == "0" && d.deduccionestic_id != null) ? "2" :
																															"1",
																									  interesesempleado = d.interesesempleado,
																									  razonsocial = d.cliente.razonsocial,
																									  interesescesantias = d.interesescesantias,
																									  valorchequedocumento = d.valorcheque,
																									  notas = d.nota + " " + d.docNomi.notaPeriodo,
																									  nomiContratoId = d.docNomi.contratoID,
																									  valorbasenomina = d.docNomi.valorbase,
																									  hasSueldoMinimo = d.docNomi.contrato.tipocontratoID == "8" || d.docNomi.contrato.tipocontratoID == "9" || d.docNomi.contrato.tipocontratoID == "11",
																									  valorSueldoMinimo = d.preoriginal == 1 ? DC.preopera.Where(x => x.id == 2).Select(x => x.valornominaminimo).SingleOrDefault() : DC.preopera.Where(x => x.id == 1).Select(x => x.valornominaminimo).SingleOrDefault(),
																									  valorSueldoBasico = d.docNomi.contrato.valorbase,
																									  dateInicio = d.docNomi.periodofechai,
																									  dateFin = d.docNomi.periodofechaf,
																									  cantidaddias = d.docNomi.cantidaddias,
																									  cantidaddiasretiro = d.docNomi.cantidaddiasretiro,
																									  docnomiFechaRetiro = d.docNomi.fechaCesado,
																									  docnomiFechaIngreso = d.docNomi.fechaIngreso,
																									  docnomiFechaPago = d.fecha,
																									  docnomiFechaInicioVacacion = d.docNomi.fechaini,
																									  docnomiFechaFinVacacion = d.docNomi.fechafin,
																									  docnomiFechaReintegroVacacion = d.docNomi.fechaReintegro,
																									  docnomiFechaFinVacacionVacaciones = d.docNomi.periodofechaf,
																									  cantidaddiasVacaciones = d.docNomi.diastrab,
																									  fechapago = d.fecha,
																									  topemnimopagotic = DC.preopera.Where(x => x.id == 1).Select(x => x.topeminimopagotic).SingleOrDefault(),
																								  }).Take(1).ToListAsync();

			DocumentForElectronicPayRollResult documentForElectronicPayRollResult = new DocumentForElectronicPayRollResult();
			documentForElectronicPayRollResult = documentForElectronicPayRollResults.FirstOrDefault();
			// Returns null when no document matched, before any line or payment query runs.
			if (documentForElectronicPayRollResult == null) return null;
			// Loads itdoc lines with a non-zero valornomdet whose category has no non-zero
			// documentofe100, from nomi rows with quincenanomina 0 and trimestre 0, ordered newest
			// nomi first and then by concept orden. When docNomiContratoId is -1, the contract
			// test compares contratoID with itself and keeps all contracts. For minimum-wage
			// contracts, only concepts with documentofe102, 103 or 107 set are kept.
			documentForElectronicPayRollResult.itdocs = await (from itd in DC.itdoc
															   where itd.itdetalle.valornomdet != 0 &&
															   (itd.itdetalle.catdec.documentofe100 == 0 || itd.itdetalle.catdec.documentofe100 == null) &&
															   ((documentForElectronicPayRollResult.hasSueldoMinimo && (itd.itdetalle.conceptodia.documentofe102 != null || itd.itdetalle.conceptodia.documentofe103 != null || itd.itdetalle.conceptodia.documentofe107 != null)) ||
															   !documentForElectronicPayRollResult.hasSueldoMinimo) &&
															   itd.itdetalle.nomi.contratoID == (docNomiContratoId == -1 ? itd.itdetalle.nomi.contratoID : docNomiContratoId) &&
															   itd.itdetalle.nomi.quincenanomina == 0 && itd.itdetalle.nomi.trimestre == 0
															   orderby itd.itdetalle.nomi.fecha descending, itd.itdetalle.conceptodia.orden
															   select new ItdetalleResult()
															   {
																   // cantbase is 1 when cantbase times valornomdet is
																   // non-zero and either the concept's base is not 1
																   // or, on minimum-wage contracts, documentofe103 is
																   // set. It keeps cantbase when the product is
																   // non-zero, base is 1 and cantbase is positive, and
																   // is null otherwise. So cantbase 15 with valornomdet
																   // 100 gives 15 under base 1, and 1 under base 0.
																   id = itd.id,
																   cantdias = itd.itdetalle.cantdias,
																   cantbase = itd.itdetalle.cantbase * itd.itdetalle.valornomdet != 0 && (itd.itdetalle.conceptodia.@base != 1 || (documentForElectronicPayRollResult.hasSueldoMinimo && itd.itdetalle.conceptodia.documentofe103 != null)) ?
																				 1 : (itd.itdetalle.cantbase * itd.itdetalle.valornomdet != 0 && itd.itdetalle.conceptodia.@base == 1 && itd.itdetalle.cantbase > 0) ?
																				 itd.itdetalle.cantbase : null,
																   conceptodiaID = itd.conceptodiaID,
																   valordev = itd.itdetalle.valordev,
																   valorded = itd.itdetalle.valorded,
																   valorsalida = itd.itdetalle.valorsalida,
																   porcaumbt = itd.itdetalle.porcaumbt,
																   porcdismbt = itd.itdetalle.porcdismbt,
																   porcaumht = itd.itdetalle.porcaumht,
																   porcdismht = itd.itdetalle.porcdismht,
																   porcaumdom = itd.itdetalle.porcaumdom,
																   porcdismdom = itd.itdetalle.porcdismdom,
																   porcaumnoc = itd.itdetalle.porcaumnoc,
																   porcdismnoc = itd.itdetalle.porcdismnoc,
																   porcaumrn = itd.itdetalle.porcaumrn,
																   porcdismrn = itd.itdetalle.porcdismrn,
																   porcaumextrn = itd.itdetalle.porcaumextrn,
																   porcdismextrn = itd.itdetalle.porcdismextrn,
																   porcaumextdom = itd.itdetalle.porcaumextdom,
																   porcdismextdom = itd.itdetalle.porcdismextdom,
																   nominafechai = itd.itdetalle.nomi.fechai,
																   nominafechaf = itd.itdetalle.nomi.fechaf,
																   nominafecha = itd.itdetalle.nomi.fecha,
																   ConceptoDiaResult = new ConceptoDiaResult()
																   {
																	   id = itd.conceptodia.id,
																	   descripcion = itd.conceptodia.descripcion,
																	   orden = itd.conceptodia.orden,
																	   tipo = itd.conceptodia.tipo,
																	   @base = itd.conceptodia.@base,
																	   auxiliar = itd.conceptodia.auxiliar,
																	   ausent = itd.conceptodia.ausent,
																	   vacac = itd.conceptodia.vacac,
																	   incap = itd.conceptodia.incap,
																	   calibase = itd.conceptodia.calibase,
																	   calximite = itd.conceptodia.calximite,
																	   incapesadenmes = itd.conceptodia.incapesadenmes,
																	   calximiteincap = itd.conceptodia.calximiteincap,
																	   auxpreoperacional = itd.conceptodia.auxpreoperacional,
																	   auxsenalsalud = itd.conceptodia.auxsenalsalud,
																	   calsegsocialsoloprop = itd.conceptodia.calsegsocialsoloprop,
																	   licrem = itd.conceptodia.licrem,
																	   documentofe101 = itd.conceptodia.documentofe101,
																	   documentofe102 = itd.conceptodia.documentofe102,
																	   documentofe103 = itd.conceptodia.documentofe103,
																	   documentofe104 = itd.conceptodia.documentofe104,
																	   documentofe105 = itd.conceptodia.documentofe105,
																	   documentofe106 = itd.conceptodia.documentofe106,
																	   documentofe107 = itd.conceptodia.documentofe107,
																	   documentofe108 = itd.conceptodia.documentofe108,
																	   documentofe109 = itd.conceptodia.documentofe109,
																	   documentofe110 = itd.conceptodia.documentofe110,
																	   documentofe112 = itd.conceptodia.documentofe112,
																	   documentofe113 = itd.conceptodia.documentofe113,
																	   documentofe114 = itd.conceptodia.documentofe114,
																	   documentofe115 = itd.conceptodia.documentofe115,
																	   documentofe116 = itd.conceptodia.documentofe116,
																	   documentofe117 = itd.conceptodia.documentofe117,
																	   documentofe118 = itd.conceptodia.documentofe118,
																	   documentofe119 = itd.conceptodia.documentofe119,
																	   documentofe120 = itd.conceptodia.documentofe120,
																	   documentofe121 = itd.conceptodia.documentofe121,
																	   documentofe122 = itd.conceptodia.documentofe122,
																	   documentofe123 = itd.conceptodia.documentofe123,
																	   documentofe124 = itd.conceptodia.documentofe124,
																	   documentofe125 = itd.conceptodia.documentofe125,
																	   documentofe126 = itd.conceptodia.documentofe126,
																	   documentofe127 = itd.conceptodia.documentofe127,
																	   documentofe128 = itd.conceptodia.documentofe128,
																	   documentofe129 = itd.conceptodia.documentofe129,
																	   documentofe130 = itd.conceptodia.documentofe130,
																	   documentofe131 = itd.conceptodia.documentofe131,
																	   documentofe132 = itd.conceptodia.documentofe132,
																	   documentofe133 = itd.conceptodia.documentofe133,
																	   documentofe134 = itd.conceptodia.documentofe134,
																	   documentofe135 = itd.conceptodia.documentofe135,
																	   cfgnomID = itd.conceptodia.cfgnomID,
																	   ConceptoPersonalDet2s = (from cpd in DC.conceptopersonal
																								where cpd.detalleid1 == itd.conceptodia.id
																								select
																									  new ConceptoPersonalDet2Result()
																									  {
																										  // From the first conceptopersonal row whose
																										  // detalleid1 is this concept, it takes the fields
																										  // shown. Among rows whose tipicoma_id equals that
																										  // row's detallepersonal1id, it then takes the
																										  // highest id, the highest valorinicio and the
																										  // highest porcentaje, each chosen independently of
																										  // the others.
																										  tipicoafectacion_id = cpd.tipicoafectacion_id,
																										  detallepersonal1id = cpd.detallepersonal1id,
																										  conceptopersonalType0 = (from det in DC.conceptopersonal
																																   where det.tipicoma_id == cpd.detallepersonal1id
																																   select new
																																   {
																																	   key = det.id,
																																   }).OrderByDescending(c => c.key).Select(c => c.key).Take(1).SingleOrDefault(),
																										  conceptopersonalType1 = (from det in DC.conceptopersonal
																																   where det.tipicoma_id == cpd.detallepersonal1id
																																   select new
																																   {
																																	   valorinicio = det.valorinicio,
																																   }).OrderByDescending(c => c.valorinicio).Select(c => c.valorinicio).Take(1).SingleOrDefault(),
																										  conceptopersonalType2 = (from det in DC.conceptopersonal
																																   where det.tipicoma_id == cpd.detallepersonal1id
																																   select new
																																   {
																																	   porcentaje = det.porcentaje,
																																   }).OrderByDescending(c => c.porcentaje).Select(c => c.porcentaje).Take(1).SingleOrDefault(),
																									  }).FirstOrDefault(),
																   }
															   }).ToListAsync();

			// Adjusts each loaded line in memory. Lines to discard get id 0, and the filter after
			// the loop removes them.
			foreach (ItdetalleResult i in documentForElectronicPayRollResult.itdocs)
			{
				// Runs one query per line to find the login of the usuario whose
				// ConceptoDiaUsuarioPorPagExitoID is the line's concept id. SingleOrDefault throws
				// if two users share that id.
				i.usuario_documentofe103_PorPagExito = DC.usuario.Where(x => x.ConceptoDiaUsuarioPorPagExitoID == i.ConceptoDiaResult.id).Select(x => x.Entity.loginUsuario).SingleOrDefault();
				// Concepts with cfgnomID 1 always report one day.
				if (i.ConceptoDiaResult.cfgnomID == 1)
				{
					i.cantdias = 1;
				}

				if (documentForElectronicPayRollResult.hasSueldoMinimo)
				{
					// On minimum-wage contracts, a documentofe103 line with a non-zero cantbase
					// and zero days gets days computed as CalculateWorkingDays between the nomina
					// fechai and fechaf plus one, and loses its cantbase.
					if (i.ConceptoDiaResult.documentofe103 != null && i.cantbase != null && i.cantbase != 0 && i.cantdias == 0)
					{
						if (i.nominafechai != null && i.nominafechaf != null)
						{
							i.cantdias = i.nominafechai.Value.CalculateWorkingDays(i.nominafechaf.Value) + 1;
						}
						else
						{
							// With either period end missing, both ends are nominafecha, so the
							// count is the single-day result plus one.
							i.cantdias = i.nominafecha.Value.CalculateWorkingDays(i.nominafecha.Value) + 1;
						}
						i.cantbase = null;
					}

					// A documentofe102 line with cantbase above 1 loses cantbase. A concept with
					// both documentofe103 and documentofe102 keeps only 103.
					if (i.ConceptoDiaResult.documentofe102 != null && i.cantbase != null && i.cantbase != 0 && i.cantbase > 1)
					{
						i.cantbase = null;
					}

					if (i.ConceptoDiaResult.documentofe103 != null && i.ConceptoDiaResult.documentofe102 != null)
					{
						i.ConceptoDiaResult.documentofe102 = null;
					}

					// For documentofe103 lines, concepts 25 or 20 with valordev and no salida get
					// valordev set to the minimum wage rounded to whole units, with the other two
					// values at 0. Concepts 26, 5, 6, 7, 29, 30, 11, 13 or 21 with only salida get
					// the rounded minimum wage as salida. A minimum wage of 1160000.5 gives
					// 1160001.
					if (i.ConceptoDiaResult.documentofe103 != null)
					{
						if (i.valordev > 0 && i.valorsalida.Value == 0 &&
							(i.ConceptoDiaResult.id == 25 || i.ConceptoDiaResult.id == 20))
						{
							i.valordev = Decimal.Round(documentForElectronicPayRollResult.valorSueldoMinimo.Value, 0, MidpointRounding.AwayFromZero);
							i.valorded = 0;
							i.valorsalida = 0;
						}

						if (i.valordev == 0 && i.valorsalida.Value > 0 &&
							(i.ConceptoDiaResult.id == 26 || i.ConceptoDiaResult.id == 5 || i.ConceptoDiaResult.id == 6 || i.ConceptoDiaResult.id == 7 ||
							i.ConceptoDiaResult.id == 29 || i.ConceptoDiaResult.id == 30 || i.ConceptoDiaResult.id == 11 || i.ConceptoDiaResult.id == 13 ||
							i.ConceptoDiaResult.id == 21))
						{
							i.valordev = 0;
							i.valorded = 0;
							i.valorsalida = Decimal.Round(documentForElectronicPayRollResult.valorSueldoMinimo.Value, 0, MidpointRounding.AwayFromZero);
						}
					}

					// When the document records retirement days, the values of concepts 5 to 21,
					// 26, 29, 30 and 44 are cleared to null. The blanking step below then catches
					// those lines.
					if (documentForElectronicPayRollResult.cantidaddiasretiro != null)
					{
						if ((i.ConceptoDiaResult.id >= 5 && i.ConceptoDiaResult.id <= 21) || i.ConceptoDiaResult.id == 44 || i.ConceptoDiaResult.id == 29 || i.ConceptoDiaResult.id == 30 || i.ConceptoDiaResult.id == 26)
						{
							i.valordev = null;
							i.valorded = null;
							i.valorsalida = null;
						}
					}

					// Lines with no non-zero value are blanked and marked for removal, except
					// concepts 18, 26, 27, 38 and 56 to 75.
					if (!(i.ConceptoDiaResult.id >= 56 && i.ConceptoDiaResult.id <= 75)
						&& i.ConceptoDiaResult.id != 27 && i.ConceptoDiaResult.id != 38 && i.ConceptoDiaResult.id != 18 && i.ConceptoDiaResult.id != 26 && (i.valordev == null || i.valordev == 0)
						&& (i.valorded == null || i.valorded == 0) && (i.valorsalida == null || i.valorsalida == 0))
					{
						i.itdetalle.ConceptoDiaResult = null;
						i.itdetalle = null;
						i.conceptodiaID = 0;
						i.id = 0;
						i.cantbase = null;
						i.valordev = null;
						i.valorded = null;
						i.valorsalida = null;
						i.valorchequedoc = 0;
						i.ConceptoDiaResult = null;
					}
				}
				else
				{
					// On other contracts documentofe102 is always cleared from the concept result.
					if (i.ConceptoDiaResult.documentofe102 != null)
					{
						i.ConceptoDiaResult.documentofe102 = null;
					}
				}

				// For lines still linked to an itdetalle, concept 87 gets the newest bonoEPCTV
				// value for cfgnomID 75 in the employee's city that is valid by the nomina date.
				// Concepts 54 to 75 are then marked for removal.
				if (i.itdetalle != null)
				{
					if (i.itdetalle.ConceptoDiaResult.id == 87 || i.ConceptoDiaResult.id == 87)
					{
						i.bonoEPCTVs = await (from bon in DC.bonoEPCTV
											  where bon.cfgnomID == 75 && bon.ciudadID == i.itdetalle.nomi.contrato.empleado.ciudadID
											  && bon.validaDesde <= i.itdetalle.nomi.fecha orderby bon.validaDesde descending
											  select bon.valor).Take(1).SingleOrDefaultAsync();
					}

					if (i.ConceptoDiaResult.id >= 54 && i.ConceptoDiaResult.id <= 75)
					{
						i.id = 0;
						i.conceptodiaID = 0;
						i.ConceptoDiaResult = null;
						i.itdetalle = null;
					}
				}

				// A line is removed when its three values are all null or all zero. A mix of null
				// and zero does not match, so valordev null with valorded 0 stays.
				if (i.ConceptoDiaResult != null && (i.valordev == null && i.valorded == null && i.valorsalida == null || i.valordev == 0 && i.valorded == 0 && i.valorsalida == 0))
				{
					i.id = 0;
					i.conceptodiaID = 0;
					i.ConceptoDiaResult = null;
					i.itdetalle = null;
				}
			}
			// Drops every line marked with id 0 by the steps above.
			documentForElectronicPayRollResult.itdocs = documentForElectronicPayRollResult.itdocs.Where(x => x.id != 0).ToList();
			// Collects the document's itfp payment lines. For formapagoID 3, when there is at
			// least one, the cuposepctv rows of the first payment line for the requested contract
			// are attached, but only if that list is non-empty.
			List<ItfpagoResult> itfpagoIDs = await DC.itfp.Where(x => x.documentID == documentForElectronicPayRollResult.id).Select(x => new ItfpagoResult() { id = x.id, ItfpEntity = x, validaconsumo = x.validaconsumo }).ToListAsync();
			if (documentForElectronicPayRollResult.formapagoID == 3 && itfpagoIDs.Count > 0)
			{
				List<CuposEPCTVResult> cuposEPCTVItfpagoIDs = await DC.cuposepctv.Where(x => x.itfpagoID == itfpagoIDs.FirstOrDefault().id && x.nomiContratoID == docNomiContratoId).Select(x => new CuposEPCTVResult()
				{
					id = x.id,
					documentID = x.documentID,
					itfpagoID = x.itfpagoID,
					nomiContratoID = x.nomiContratoID,
					valorBono = x.valorBono,
					usadoReferencia_NumeroPrefijo = x.usadoReferencia_documentoID == null ? "" : x.documentoUsado.numeroprefijo,
					usadoReferencia_DocumentoId = x.usadoReferencia_documentoID,
					usadoReferencia_Id = x.usadoReferencia_id,
					ItfpagoResult = new ItfpagoResult()
					{
						id = x.itfpago.id
					}
				}).ToListAsync();

				if (cuposEPCTVItfpagoIDs != null)
				{
					if (cuposEPCTVItfpagoIDs.Count > 0)
					{
						documentForElectronicPayRollResult.cuposEPCTVs = cuposEPCTVItfpagoIDs;
					}
				}
			}
			documentForElectronicPayRollResult.Itfpagos = itfpagoIDs;
			// Adds the document's itart rows and the ArchivosAdjuntosFE attachments of the
			// documento table with tipoDocId 51 or 20.
			documentForElectronicPayRollResult.Itarts = await DC.itart.Where(x => documentForElectronicPayRollResult.id == x.documentID)
																.Select(x => new ItartKeyValueResult()
																{
																	id = x.id,
																	itartEntity = x,
																}).ToListAsync();
			documentForElectronicPayRollResult.infoADDFE = await DC.ArchivosAdjuntosFE.Where(x => x.idTablaFK == documentForElectronicPayRollResult.id && x.TablaFKDB == "documento" && (x.tipoDocId == 51 || x.tipoDocId == 20))
															.Select(x => new ArchivosAdjuntosFEKeyValueResult()
															{
																id = x.id,
																Comentario = x.Comentario,
															}).ToListAsync();
			// Maps the payroll payment form to a medium code: Transferencia gives 47, Efectivo 10,
			// Cheque 20, and anything else 1.
			documentForElectronicPayRollResult.MediosDePagoID = (Enumeraciones.FormasPagoNomina)documentForElectronicPayRollResult.formapagoID == Enumeraciones.FormasPagoNomina.Transferencia ? 47 :
																(Enumeraciones.FormasPagoNomina)documentForElectronicPayRollResult.formapagoID == Enumeraciones.FormasPagoNomina.Efectivo ? 10 :
																(Enumeraciones.FormasPagoNomina)documentForElectronicPayRollResult.formapagoID == Enumeraciones.FormasPagoNomina.Cheque ? 20 : 1;
			PayRollPeriodForElectronicPayRollResult payRollPeriodes;
			// For retirement documents whose tipoDocumentoSoporte is not "8", "9", "11" or "13",
			// the period row comes from the contract's nomi whose fechai and fechaf both equal
			// dateTermContract, with all dates null. Otherwise it is the first contract nomi whose
			// fechaf lies within dateIni..dateFin, and it carries extra-hours start and end.
			// Either query yields the first match or null.
			bool hasTipoContrato = new List<string> { "8", "9", "11", "13" }.Contains(documentForElectronicPayRollResult.tipoDocumentoSoporte);

			if (documentForElectronicPayRollResult.cantidaddiasretiro != null && !hasTipoContrato)
			{
				payRollPeriodes = await (from nom in DC.nomi
										 where nom.fechai != null && nom.fechai == documentForElectronicPayRollResult.dateTermContract && nom.fechaf == documentForElectronicPayRollResult.dateTermContract
										 && nom.contratoID == documentForElectronicPayRollResult.nomiContratoId
										 select new PayRollPeriodForElectronicPayRollResult()
										 {
											 dateIniHorasExtras = null,
											 dateFinHorasExtras = null,
											 dateIniPagoPeriodo = null,
											 dateFinPagoPeriodo = null,
										 }).ToListAsync().ContinueWith(payRollPeriodes => { return payRollPeriodes.Result.FirstOrDefault(); });
			}
			else
			{
				payRollPeriodes = await (from nom in DC.nomi
										 where nom.fechai != null && nom.fechaf >= documentForElectronicPayRollResult.dateIni && nom.fechaf <= documentForElectronicPayRollResult.dateFin
										 && nom.contratoID == documentForElectronicPayRollResult.nomiContratoId
										 select new PayRollPeriodForElectronicPayRollResult()
										 {
											 dateIniHorasExtras = nom.fechai,
											 dateFinHorasExtras = nom.fechaf,
										 }).ToListAsync().ContinueWith(payRollPeriodes => { return payRollPeriodes.Result.FirstOrDefault(); });
			}

			// For Nomina with both nomina dates, the period runs from nominafechai to
			// nominafechaf. cantidaddias is the non-disability day count, raised to 1 when zero.
			// diasTrabajados adds the disability days, is replaced by the retirement days when
			// present, and is capped at 30. For example, 15 days plus 3 disability days gives 18.
			if ((Enumeraciones.TipoNomi)documentForElectronicPayRollResult.tipoNomi == Enumeraciones.TipoNomi.Nomina &&
				documentForElectronicPayRollResult.nominafechai != null && documentForElectronicPayRollResult.nominafechaf != null)
			{
				documentForElectronicPayRollResult.dateEnvioNovedad = documentForElectronicPayRollResult.nominafechaf;
				documentForElectronicPayRollResult.dateIni = documentForElectronicPayRollResult.nominafechai;
				documentForElectronicPayRollResult.dateFin = documentForElectronicPayRollResult.nominafechaf;

				documentForElectronicPayRollResult.diasNomina = await CalcularCantidadDiasNoIncapacidadDocumentoNomina(documentForElectronicPayRollResult.id, "fechaleyant");

				documentForElectronicPayRollResult.cantidaddias = Convert.ToInt32(documentForElectronicPayRollResult.diasNomina);
				documentForElectronicPayRollResult.cantidaddias = documentForElectronicPayRollResult.cantidaddias == 0 ? 1 : documentForElectronicPayRollResult.cantidaddias;

				documentForElectronicPayRollResult.diasIncapacidades = await CalcularCantidadIncapacidadesDocumentoNomina(documentForElectronicPayRollResult);

				documentForElectronicPayRollResult.diasTrabajados = (int)documentForElectronicPayRollResult.diasNomina + (int)documentForElectronicPayRollResult.diasIncapacidades;

				// If the sum came out below diasNomina, the shortfall is kept in
				// cantidadIncapacidadPendiente and worked days go back to diasNomina. For example,
				// 15 and -2 give 13, so 2 are pending and 15 are worked.
				if (documentForElectronicPayRollResult.diasTrabajados < (int)documentForElectronicPayRollResult.diasNomina)
				{
					documentForElectronicPayRollResult.cantidadIncapacidadPendiente = (int)documentForElectronicPayRollResult.diasNomina - documentForElectronicPayRollResult.diasTrabajados;
					documentForElectronicPayRollResult.diasTrabajados = (int)documentForElectronicPayRollResult.diasNomina;
				}

				if (documentForElectronicPayRollResult.cantidaddiasretiro != null)
				{
					documentForElectronicPayRollResult.diasTrabajados = documentForElectronicPayRollResult.cantidaddiasretiro ?? 0;
				}

				if (documentForElectronicPayRollResult.diasTrabajados > 30)
				{
					documentForElectronicPayRollResult.diasTrabajados = 30;
				}
			}
			else if ((Enumeraciones.TipoNomi)documentForElectronicPayRollResult.tipoNomi == Enumeraciones.TipoNomi.Vacaciones)
			{
				// Vacaciones dates come from the vacation start and end.
				documentForElectronicPayRollResult.dateEnvioNovedad = documentForElectronicPayRollResult.docnomiFechaInicioVacacion;
				documentForElectronicPayRollResult.dateIni = documentForElectronicPayRollResult.docnomiFechaInicioVacacion;
				documentForElectronicPayRollResult.dateFin = documentForElectronicPayRollResult.docnomiFechaFinVacacion;
				if (documentForElectronicPayRollResult.docnomiFechaIngreso != null)
				{
					// Worked days use only the day-of-month numbers: payment day minus hire day
					// plus one, adding 30 first when the payment day is smaller. Hire on the 20th
					// and payment on the 5th give 35 - 20 + 1 = 16.
					int? ingreso = Convert.ToInt32(Convert.ToDateTime(documentForElectronicPayRollResult.docnomiFechaIngreso).ToString("dd/MM/yyyy").Substring(0, 2));
					int? pago = Convert.ToInt32(documentForElectronicPayRollResult.fechapago.ToString("dd/MM/yyyy").Substring(0, 2));
					if (pago < ingreso)
					{
						pago = 30 + pago;
					}
					documentForElectronicPayRollResult.diasTrabajados = (int)pago - (int)ingreso + 1;
					// Whole years are the day difference divided by 365 and truncated, so 500 days
					// count as 1. At 1 year or less, the vacation start's day of month is added to
					// the worked days.
					int? year = Math.Abs(documentForElectronicPayRollResult.docnomiFechaIngreso.Value.Subtract(documentForElectronicPayRollResult.fechapago).Days / 365);
					if (year <= 1)
					{
						documentForElectronicPayRollResult.diasTrabajados = documentForElectronicPayRollResult.diasTrabajados + Convert.ToInt32(Convert.ToDateTime(documentForElectronicPayRollResult.docnomiFechaInicioVacacion).ToString("dd/MM/yyyy").Substring(0, 2));
					}
				}
			}
			else if ((Enumeraciones.TipoNomi)documentForElectronicPayRollResult.tipoNomi == Enumeraciones.TipoNomi.NominaEspecial)
			{
				// Nomina especial takes the novelty date from the period row's extra-hours start,
				// and dateIni and dateFin from its payment-period fields. The retirement query
				// sets those fields to null, and the other query leaves them unset.
				documentForElectronicPayRollResult.dateEnvioNovedad = payRollPeriodes.dateIniHorasExtras;
				documentForElectronicPayRollResult.dateIni = payRollPeriodes.dateIniPagoPeriodo;
				documentForElectronicPayRollResult.dateFin = payRollPeriodes.dateFinPagoPeriodo;
			}

			// Any document with retirement days is flagged with terminationType 1.
			if (documentForElectronicPayRollResult.cantidaddiasretiro != null)
			{
				documentForElectronicPayRollResult.terminationType = 1;
			}

			return documentForElectronicPayRollResult;
		}
		/// <summary>
		/// Returns cantmore from the first moredays row of the contract with seinicia 0 whose range
		/// overlaps fechai..fecha, or 0 when there is none. When positive, it adds MoreDaysActual
		/// from the first CambioContratoEmp of the contract's employee whose range contains fecha,
		/// so 3 plus 2 gives 5. The queries are completed by reading .Result, so the method
		/// finishes synchronously. SingleAsync throws when the contract does not exist.
		/// </summary>
		public async Task<int> GetMoreDaysContracts(DateTime fechai, int contratoID, DateTime fecha)
		{
			int moreDays = DC.moredays.Where(x => x.contratoID == contratoID && x.dateini <= fecha && x.datefin >= fechai && x.seinicia == 0).ToListAsync().ContinueWith(y => { return y.Result.Select(x => (int)x.cantmore).FirstOrDefault(); }).Result;

			if (moreDays > 0)
			{
				int empleadoID = DC.contrato.Where(x => x.id == contratoID).Select(x => x.empleadoID).SingleAsync().Result;
				int cambiosMoreDays = DC.CambioContratoEmp.Where(x => x.EmpleadoNuevoID == empleadoID && fecha >= x.FechaIni && fecha <= x.FechaFin).ToListAsync().ContinueWith(y => { return y.Result.Select(x => x.MoreDaysActual).FirstOrDefault(); }).Result;
				if (cambiosMoreDays > 0)
				{
					moreDays = moreDays + cambiosMoreDays;
				}
			}
			return moreDays;
		}
		/// <summary>
		/// Returns one row per article that has itart lines flagged origenreajustecosto on
		/// non-voided documents. Each row is preselected and starts at the earliest date among
		/// those documents.
		/// </summary>
		public async Task<List<ArticuloRecosteoResult>> GetItemsForRecosteo()
		{
			var r = await DC.itart.Join(DC.documento, it => it.documentID, d => d.id, (it, d) => new { it = it, d = d }).Where(h => h.it.origenreajustecosto == true && h.d.anulado == false)
				.GroupBy(h => h.it.articuloID, h => h.d).Select(g => new ArticuloRecosteoResult() { 	Seleccionado = true, 
																										ArticuloID = g.Key,
																										FechaDesdeRecosteo = g.Min(d => d.fecha)
																		}).ToListAsync();
			// Every row ends at FechaUltimoDia of the date DC.GetDateTime returns.
			DateTime fechaUltimoDiaMes = DC.GetDateTime().FechaUltimoDia();
			foreach(var i in r)
			{
				i.FechaHastaRecosteo = fechaUltimoDiaMes;
			}
			return r;
		}
		/// <summary>
		/// Builds the DetalleDocumentoPeriocidad for one cabcontratoperiodicidad row, or returns
		/// null when none has that id. fecEmision is the server date plus one day through
		/// Fechas.GetAdd, kept as a date only. numeroContrato joins the contract number and header
		/// id with a space, so "C-10" and id 7 give "C-10 7". Bulk mail goes to the client's
		/// correosmasivos when the contract has no GH_EMPLEADO.
		/// </summary>
		private async Task<DetalleDocumentoPeriocidad> GetDetallesDocumentoContratosPeriocidadEspecifica(int pIDCabContratoPeriocidad, int config_PermitirGenerarOtrosPagosEnFechaActual, bool pGeneraTodo)
		{
			// vImpuestos is set from Textos.si, so the isImpuestos comparison below yields true.
			string vImpuestos = Textos.si;
			return await DC.cabcontratoperiodicidad.Where(x => x.id == pIDCabContratoPeriocidad)
					.Select(x => new DetalleDocumentoPeriocidad() 
					{
						idEncabezadoContrato = x.id,
						fecEmision = Fechas.GetAdd(Fechas.GetFechaDateServer(), DatePart.Day, 1).Date,
						entregadoPor = x.CONTRATO.ENTREGADOPOR,
						empleadoID = x.CONTRATO.GH_EMPLEADO,
						areaID = x.CONTRATO.GH_AREAEMPRESA,
						cecoID = x.CONTRATO.GH_CENTROCOSTO,
						usuarioActual = Bin.Login,
						tipoDoc = x.tipodocID,
						empleado = x.nombnomconsolid,
						numeroContrato = x.CONTRATO.NumeroContrato + " " + x.id,
						isImpuestos = vImpuestos.Trim() == Textos.si,
						prefijoNumerIDs = x.prefijonumeroIDs,
						correosMasivos = x.CONTRATO.GH_EMPLEADO == null ? x.CONTRATO.CLIENTE.correosmasivos : x.CONTRATO.GH_EMPLEADO.correomasivo,
						runDocumentoPeriocidadSoloUnaVez = pGeneraTodo,
						ValidacionGlobalDbContext = DC.validacionglobaldbcontext,
						config_PermitirGenerarOtrosPagosEnFechaActual = config_PermitirGenerarOtrosPagosEnFechaActual
					}).SingleOrDefaultAsync();
		}
		/// <summary>
		/// Single-header path: builds the detail for the given header, then runs its
		/// EjecutarAccion, which yields the generated details and the addresses that could not be
		/// mailed.
		/// </summary>
		public async Task<(List<DetalleDocumentoPeriocidad> DetallesDocumentoContratosPeriocidad, List<string> CorreosNoEnviados)> CrearDocumentoPreContratoPeriocidad(DetalleDocumentoContratosPeriocidadEspecificoRepository pDocumentoContratosPeriocidad)
		{
			var vdetalleDocumentoContratosPeriocidad = await this.GetDetallesDocumentoContratosPeriocidadEspecifica(pDocumentoContratosPeriocidad.IDCabContratoPeriocidad, pDocumentoContratosPeriocidad.config_PermitirGenerarOtrosPagosEnFechaActual, pDocumentoContratosPeriocidad.GeneraTodo);
			return await vdetalleDocumentoContratosPeriocidad.EjecutarAccion();
		}
		/// <summary>
		/// Carries a header's count of periodicity documents dated in the current month or later,
		/// and the list of those dated earlier.
		/// </summary>
		private sealed class ResultadoConsultaDocsPeriocidadDifContrato
		{
			public int CantidadMesActual { get; set; }

			public List<DetalleDocumentoPeriocidad> DocumentosConPeriocidadMensualDistintaContrato { get; set; }
		}
		/// <summary>
		/// CantidadMesActual counts the header's contract documents whose DOCUMENTO_PERIOCIDAD
		/// belongs to this header and falls in the current month of DC.GetDateTime() or later. It
		/// is computed only when pGeneraTodo is set and is 0 otherwise. Unless soloConteo is set,
		/// the list holds documents dated before the current month.
		/// </summary>
		private async Task<ResultadoConsultaDocsPeriocidadDifContrato> ConsultarContratosQueSonMensualesPero(int pIDCabContratoPeriocidad, int config_PermitirGenerarOtrosPagosEnFechaActual, int pPagarPeriocidadPosterioresPeriodosMenores, bool pGeneraTodo = false, bool soloConteo = false, bool soloDocumentos = false)
		{
			var resultadoConsulta = new ResultadoConsultaDocsPeriocidadDifContrato();
			resultadoConsulta.CantidadMesActual = pGeneraTodo ? await DC.cabcontratoperiodicidad.Where(x => x.id == pIDCabContratoPeriocidad).SelectMany(x => x.CONTRATO.DOCUMENTO)
																  .Where(y => y.DOCUMENTO_PERIOCIDAD.cabcontratoperiodicidadID == pIDCabContratoPeriocidad)
																  .Where(x => x.DOCUMENTO_PERIOCIDAD.fecha.Year > DC.GetDateTime().Year ||
																			  (x.DOCUMENTO_PERIOCIDAD.fecha.Year == DC.GetDateTime().Year && x.DOCUMENTO_PERIOCIDAD.fecha.Month >= DC.GetDateTime().Month))
																  .Select(j => new DetalleDocumentoPeriocidad() { IDEncabezadoContratoDocumentoPeriocidad = j.DOCUMENTO_PERIOCIDAD.id }).CountAsync()
																: 0;
			// pagarPeriocidadPosterioresPeriodosMenores compares DateTime.Now's month with the
			// document's month. It is true for HaciaDelante when today's month is later, and for
			// HaciaAtras when it is earlier. In March, a January document gives true under
			// HaciaDelante.
			resultadoConsulta.DocumentosConPeriocidadMensualDistintaContrato = soloConteo ? null :
																			  await DC.cabcontratoperiodicidad.Where(x => x.id == pIDCabContratoPeriocidad).SelectMany(x => x.CONTRATO.DOCUMENTO)
																				.Where(y => y.DOCUMENTO_PERIOCIDAD.cabcontratoperiodicidadID == pIDCabContratoPeriocidad)
																				.Where(x => x.DOCUMENTO_PERIOCIDAD.fecha.Year < DC.GetDateTime().Year ||
																							(x.DOCUMENTO_PERIOCIDAD.fecha.Year == DC.GetDateTime().Year && x.DOCUMENTO_PERIOCIDAD.fecha.Month < DC.GetDateTime().Month))
																				.Select(j => new DetalleDocumentoPeriocidad()
																				{
																					Periodicidad = (ClaseConsulta.Periodicidad)j.DOCUMENTO_PERIOCIDAD.cabcontratoperiodicidad.periodicadID,
																					fecBaseOFecFin = j.DOCUMENTO_PERIOCIDAD.fecha,
																					prefijoNumeroID = j.cabcontratoPrefijoNumeroID,
																					IDEncabezadoContratoDocumentoPeriocidad = j.DOCUMENTO_PERIOCIDAD.id,
																					idEncabezadoContrato = j.DOCUMENTO_PERIOCIDAD.cabcontratoperiodicidad.id,
																					repitencualquieranio = j.DOCUMENTO_PERIOCIDAD.repitencualquieranio,
																					repiteCadaDias = j.DOCUMENTO_PERIOCIDAD.repiteCadaDias,
																					pagarPeriocidadPosterioresPeriodosMenores = ((ClaseConsulta.TipoCalendario)pPagarPeriocidadPosterioresPeriodosMenores == ClaseConsulta.TipoCalendario.HaciaDelante && DateTime.Now.Month > j.DOCUMENTO_PERIOCIDAD.fecha.Month ||
																													(ClaseConsulta.TipoCalendario)pPagarPeriocidadPosterioresPeriodosMenores == ClaseConsulta.TipoCalendario.HaciaAtras && DateTime.Now.Month < j.DOCUMENTO_PERIOCIDAD.fecha.Month),
																					bloqueada = j.DOCUMENTO_PERIOCIDAD.bloqueada,
																				}).ToListAsync();
			return resultadoConsulta;
		}
		/// <summary>
		/// Multi-document path: loads the header's past and current periodicity documents and the
		/// header detail, prepares the detail, may write extra period items, and finishes with
		/// EjecutarAccion. The current-month count is computed only when GeneraTodo is set, so
		/// without it no past document is processed.
		/// </summary>
		public async Task<(List<DetalleDocumentoPeriocidad> DetallesDocumentoContratosPeriocidad, List<string> CorreosNoEnviados)> CrearDocumentoPreContratosPeriocidad(DetalleDocumentoContratosPeriocidadRepository pDocumentoContratosPeriocidad)
		{
			var vdetalleDocumentoContratosPeriocidad = await this.ConsultarContratosQueSonMensualesPero(pDocumentoContratosPeriocidad.IDCabContratoPeriocidad, pDocumentoContratosPeriocidad.config_PermitirGenerarOtrosPagosEnFechaActual, pDocumentoContratosPeriocidad.config_PagarPerioidicidadPosteriorContratosMenor, pDocumentoContratosPeriocidad.GeneraTodo);
			var detallesDocumentos = await this.GetDetallesDocumentoContratosPeriocidadEspecifica(pDocumentoContratosPeriocidad.IDCabContratoPeriocidad, pDocumentoContratosPeriocidad.config_PermitirGenerarOtrosPagosEnFechaActual, pDocumentoContratosPeriocidad.GeneraTodo);
			if (vdetalleDocumentoContratosPeriocidad != null && detallesDocumentos != null)
			{
				detallesDocumentos.runDocumentoPeriocidadSoloUnaVez = pDocumentoContratosPeriocidad.GeneraTodo;
				// EMPLEADO deliveries place the detail's own documentoperiocidad in multiBinDB,
				// while every other delivery sets TipicoID to 2.
				if (detallesDocumentos.entregadoPor == "EMPLEADO")
				{
					detallesDocumentos.multiBinDB = new List<documentoperiocidad> { detallesDocumentos.GetDocumentoPeriocidad() };
				}
				else
				{
					detallesDocumentos.TipicoID = 2;
				}
				if (vdetalleDocumentoContratosPeriocidad.CantidadMesActual > 0)
				{
					// The same detallesDocumentos instance is reused for every past document, so
					// after the loop its fields hold the values of the last document that had
					// earlier periods.
					foreach (var item in vdetalleDocumentoContratosPeriocidad.DocumentosConPeriocidadMensualDistintaContrato)
					{
						// Each past document with earlier period dates gets one zero-price item
						// whose quantity is RestaPeriodoActual, dated at the first earlier period
						// date. It is written through
						// DetalleDocumentoContratosPeriocidadPermanente with that document's
						// prefix and header.
						var vFechasGeneradas = await Fechas.FechasCuotasPeriodosAnterioresAsync(item.fecBaseOFecFin, pDocumentoContratosPeriocidad.config_PermitirGenerarOtrosPagosEnFechaActual, item.Periodicidad, pDocumentoContratosPeriocidad.GeneraTodo);

						if (vFechasGeneradas.FechasPeriodoAnterior.Count > 0)
						{
							detallesDocumentos.itartEntities = new List<itartentidades>
							{
								new itartentidades(){
									precio = 0,
									cantidad = vFechasGeneradas.RestaPeriodoActual,
									cargos = 0,
									descuentos = 0,
									iva = 0,
									itfletes = 0,
									vendedorID = BinResource.Login,
									retiva = 0
                              }
							};

							detallesDocumentos.fecBaseOFecFin = vFechasGeneradas.FechasPeriodoAnterior[0];
							detallesDocumentos.generaItemCero = true;
							detallesDocumentos.prefijoNumeroID = item.prefijoNumeroID;
							detallesDocumentos.idEncabezadoContrato = item.idEncabezadoContrato;
							var vLog = await this.DetalleDocumentoContratosPeriocidadPermanente(detallesDocumentos);
						}
					}
					// HaciaDelante keeps generaItemCero on for the final EjecutarAccion.
					if (pDocumentoContratosPeriocidad.PagarPeriocidadPosterioresPeriodosMenores == ClaseConsulta.TipoCalendario.HaciaDelante)
					{
						detallesDocumentos.generaItemCero = true;
					}
				}
			}
			return await detallesDocumentos.EjecutarAccion();
		}
		/// <summary>
		/// For each row of the tipoNomi 1 proposal, total garnishment is applied through EmpleadoEF
		/// when the row has an employee and remessesPay.ExecuteEmbargos is set; otherwise
		/// embargoCedula is set to false. The row is then marked unmerged and not a candidate for
		/// change, and checked against its contract.
		/// </summary>
		public async Task<List<DocumentoNominaResult>> GenerarPropuestaPagoNOMINA(DateTime pFecha1, DateTime pFecha2, string pAsunto, string pMensaje, RemessesPay remessesPay)
		{
			List<DocumentoNominaResult> PdocumentoNominas = await this.PropuestaPago_GetDocsForPaymentProposal(pFecha1, pFecha2, pAsunto, pMensaje);
			foreach (var pDocumentoNomina in PdocumentoNominas)
			{
                // A new EmpleadoEF is created per row, over the same DC and Repository.
                EmpleadoEF empleadoRepository = new EmpleadoEF(DC, Repository);
                if (pDocumentoNomina.EmpleadoEntity != null && remessesPay.ExecuteEmbargos)
                {
                    await empleadoRepository.EmbargoTotalGarnishmentAsync(pDocumentoNomina.EmpleadoEntity, remessesPay);
                }
				else
				{
					pDocumentoNomina.embargoCedula = false;
				}
				pDocumentoNomina.merged = false;
				pDocumentoNomina.IsPayRollCandidateForChange = false;
				pDocumentoNomina.pendientes = pDocumentoNomina.pendientes;
				checkPayRollDocumentFromContrato(pDocumentoNomina, null, null);
			}
			return PdocumentoNominas;
		}
		/// <summary>
		/// Same steps as GenerarPropuestaPagoNOMINA, over the rows restricted to IDs, but each row
		/// is marked merged and paymentConsolidated.
		/// </summary>
		public async Task<List<DocumentoNominaResult>> GenerarPropuestaPagoContratos(List<int> IDs, string pAsunto, string pMensaje, DateTime Fecha1, DateTime Fecha2, RemessesPay remessesPay)
		{
			List<DocumentoNominaResult> PdocumentoNominas = await PropuestaPago_GetDocsForPaymentProposal(IDs, pAsunto, pMensaje, Fecha1, Fecha2);
			foreach (var pDocumentoNomina in PdocumentoNominas)
			{
				EmpleadoEF empleadoRepository = new EmpleadoEF(DC, Repository);

				if (pDocumentoNomina.EmpleadoEntity != null && remessesPay.ExecuteEmbargos)
				{
					await empleadoRepository.EmbargoTotalGarnishmentAsync(pDocumentoNomina.EmpleadoEntity, remessesPay);
				}
				else
				{
					pDocumentoNomina.embargoCedula = false;
				}
                pDocumentoNomina.merged = true;
                pDocumentoNomina.paymentConsolidated = true;
				pDocumentoNomina.IsPayRollCandidateForChange = false;
                pDocumentoNomina.pendientes = pDocumentoNomina.pendientes;
				checkPayRollDocumentFromContrato(pDocumentoNomina, null, null);
			}
			return PdocumentoNominas;
		}
        /// <summary>
        /// Loan-type proposal rows (tipoNomi 3) never get garnishments: embargoCedula is always
        /// false, and each row goes to checkPayRollDocumentFromContrato as its second argument.
        /// </summary>
        public async Task<List<DocumentoClientesResult>> GenerarPropuestaPagoPRESTAMO(DateTime Fecha1, DateTime Fecha2, int tiporetencion, int? ClaseRetencion,
			string pAsunto, string pMensaje, string CiudadEntrega, DateTime FechaExpedicion, string CiudadPago, int MediaCarta,
			string NitDIAN, string Titulo, RemessesPay remessesPay)
		{
			var PdocumentoNominas = await this.PropuestaPago_GetDocsForPaymentProposal(Fecha1, Fecha2, tiporetencion, ClaseRetencion,
			pAsunto, pMensaje, CiudadEntrega, FechaExpedicion, CiudadPago, MediaCarta, NitDIAN, Titulo);
			foreach (var pDocumentoNomina in PdocumentoNominas)
			{
                pDocumentoNomina.embargoCedula = false;
                pDocumentoNomina.merged = false;
				pDocumentoNomina.IsPayRollCandidateForChange = false;
                pDocumentoNomina.pendientes = pDocumentoNomina.pendientes;
				checkPayRollDocumentFromContrato(null, pDocumentoNomina, null);
			}
			return PdocumentoNominas;
		}
		/// <summary>
		/// Proposal rows for tipoNomi 2 documents, with the same garnishment handling and flags as
		/// GenerarPropuestaPagoNOMINA. ciudadID and fechaexpedicion are only passed on to the query
		/// overload.
		/// </summary>
		public async Task<List<DocumentoNominaResult>> GenerarPropuestaPagoFINALIZACION(string pAsunto, string pMensaje, string ciudadID, DateTime fechaexpedicion, DateTime pFecha1, DateTime pFecha2, RemessesPay remessesPay)
		{
			var PdocumentoNominas = await this.PropuestaPago_GetDocsForPaymentProposal(pAsunto, pMensaje, ciudadID, fechaexpedicion, pFecha1, pFecha2);
			foreach (var pDocumentoNomina in PdocumentoNominas)
			{
				EmpleadoEF empleadoRepository = new EmpleadoEF(DC, Repository);

				if (pDocumentoNomina.EmpleadoEntity != null && remessesPay.ExecuteEmbargos)
				{
					await empleadoRepository.EmbargoTotalGarnishmentAsync(pDocumentoNomina.EmpleadoEntity, remessesPay);
				}
				else
				{
					pDocumentoNomina.embargoCedula = false;
				}
                pDocumentoNomina.merged = false;
				pDocumentoNomina.IsPayRollCandidateForChange = false;
                pDocumentoNomina.pendientes = pDocumentoNomina.pendientes;
				checkPayRollDocumentFromContrato(pDocumentoNomina, null, null);
			}
			return PdocumentoNominas;
		}
	}
}
