using System;
using System.Collections.Generic;
using System.Linq;
using Microsoft.EntityFrameworkCore;
using ERP.Entities;
using ERP.DAL.Repositories;
using ERP.Constants;
using Z.EntityFramework.Plus;
using Z.EntityFramework.Extensions;

namespace ERP.DAL
{
	public class FPagoRepositoryEF : RepositoryEF<fpago>
	{

		private List<fpago> _ListFpago;
		private string _ListFpagoTipodoc;
		private AplicaFpago _ListFpagoAplica;

		public FPagoRepositoryEF(UnitOfWorkEF uow) : base(uow)
		{ }

		/// <summary>
		/// Obtiene las formas de pago aplicables al tipo de documento según el área donde se aplican
		/// </summary>
		public List<fpago> GetFpagosAplicablesTipodoc(tipodoc Tipodoc, AplicaFpago aplicatipo)
		{
			if (_ListFpago == null || _ListFpagoTipodoc != Tipodoc.codigo || _ListFpagoAplica != aplicatipo)
			{
				var queryFps = DC.fpago
					.Include(t => t.redondefectifpago)
					.Where(fp => fp.tipodocs_fpagoexcluID.Any(tdexclu => tdexclu.codigo == Tipodoc.codigo) == false)
					.OrderBy(fp => fp.detalle);

				switch (aplicatipo)
				{
					//Módulo de Ventas
					case AplicaFpago.FVenta:
						_ListFpago = queryFps.Where(q => q.enfaventa).ToList();

						//Aquí hay que filtrar para excluir algunos tipos de documento y dejar otros
						foreach (var fp in _ListFpago.ToList())
						{
							if (!string.IsNullOrEmpty(fp.filtrofaventatipodocsid) && !fp.filtrofaventatipodocsid.Split(',').Contains(Tipodoc.codigo))
								_ListFpago.Remove(fp);
						}
						break;
					//Punto de Venta
					case AplicaFpago.POS:
						_ListFpago = queryFps.Where(q => q.enfapos).ToList();

						//Aquí hay que filtrar para excluir algunos tipos de documento y dejar otros
						foreach (var fp in _ListFpago.ToList())
						{
							if (!string.IsNullOrEmpty(fp.filtrofapostipodocsid) && !fp.filtrofapostipodocsid.Split(',').Contains(Tipodoc.codigo))
								_ListFpago.Remove(fp);
						}
						break;
					//Pedido de Venta
					case AplicaFpago.PedidoVenta:
						_ListFpago = queryFps.Where(q => q.enpedido).ToList();

						//Aquí hay que filtrar para excluir algunos tipos de documento y dejar otros
						foreach (var fp in _ListFpago.ToList())
						{
							if (!string.IsNullOrEmpty(fp.filtropedidoventatipodocsid) && !fp.filtropedidoventatipodocsid.Split(',').Contains(Tipodoc.codigo))
								_ListFpago.Remove(fp);
						}
						break;
					//Módulo de Compras
					case AplicaFpago.FCompra:
						_ListFpago = queryFps.Where(q => q.enfacompra).ToList();

						//Aquí hay que filtrar para excluir algunos tipos de documento y dejar otros
						foreach (var fp in _ListFpago.ToList())
						{
							if (!string.IsNullOrEmpty(fp.filtrofacompratipodocsid) && !fp.filtrofacompratipodocsid.Split(',').Contains(Tipodoc.codigo))
								_ListFpago.Remove(fp);
						}
						break;
					//Recibo de caja con abonos a cliente
					case AplicaFpago.RCaja:
						_ListFpago = FpagoPorTipoCuenta(TipoCuentaEnum.Banco);
						break;
					//Comprobante de egreso con pagos a proveedor
					case AplicaFpago.CEgreso:
						_ListFpago = FpagoPorTipoCuenta(TipoCuentaEnum.Efectivo);
						break;
					//Recibo de caja general (sin relacionar salidas ni entradas)
					case AplicaFpago.RBOpago:
						_ListFpago = queryFps.Where(q => q.enrbopag).ToList();

						//Aquí hay que filtrar para excluir algunos tipos de documento y dejar otros
						foreach (var fp in _ListFpago.ToList())
						{
							if (!string.IsNullOrEmpty(fp.filtrorbopagtipodocsid) && !fp.filtrorbopagtipodocsid.Split(',').Contains(Tipodoc.codigo))
								_ListFpago.Remove(fp);
						}
						break;
					//Comprobante de egreso general con pagos a sucursales
					case AplicaFpago.CEBanco:
						_ListFpago = queryFps.Where(q => q.encompegr).ToList();

						//Aquí hay que filtrar para excluir algunos tipos de documento y dejar otros
						foreach (var fp in _ListFpago.ToList())
						{
							if (!string.IsNullOrEmpty(fp.filtrocompegrtipodocsid) && !fp.filtrocompegrtipodocsid.Split(',').Contains(Tipodoc.codigo))
								_ListFpago.Remove(fp);
						}
						break;
					//Nota Débito para CxC
					case AplicaFpago.NotaDebitoCxC:
						_ListFpago = queryFps.Where(q => q.ennotadebitocxc).ToList();

						//Aquí hay que filtrar para excluir algunos tipos de documento y dejar otros
						foreach (var fp in _ListFpago.ToList())
						{
							if (!string.IsNullOrEmpty(fp.filtronotadbcxctipodocsid) && !fp.filtronotadbcxctipodocsid.Split(',').Contains(Tipodoc.codigo))
								_ListFpago.Remove(fp);
						}
						break;
					//Nota Crédito para CxP
					case AplicaFpago.NotaCreditoCxP:
						_ListFpago = queryFps.Where(q => q.ennotacreditocxp).ToList();

						//Aquí hay que filtrar para excluir algunos tipos de documento y dejar otros
						foreach (var fp in _ListFpago.ToList())
						{
							if (!string.IsNullOrEmpty(fp.filtronotacrcxptipodocsid) && !fp.filtronotacrcxptipodocsid.Split(',').Contains(Tipodoc.codigo))
								_ListFpago.Remove(fp);
						}
						break;
					default:
						_ListFpago = DC.fpago
							.Where(fp => fp.tipodocs_fpagoexcluID.Any(tdexclu => tdexclu.codigo == Tipodoc.codigo) == false)
							.OrderBy(fp => fp.detalle)
							.ToList();
						break;
				} //switch


				//Si el tipodoc obliga su forma de pago (forfpago), la lista queda solo con esa forma de pago,
				//siempre que esté entre las formas de pago aplicables
				if (Tipodoc.forfpago && Tipodoc.fpago != null)
				{
					fpago fpDefecto = _ListFpago.SingleOrDefault(fp => fp.codigo == Tipodoc.fpago.codigo);
					_ListFpago.Clear();
					if (fpDefecto != null)
					{
						_ListFpago.Add(fpDefecto);
					}
				}

				_ListFpagoTipodoc = Tipodoc.codigo;
				_ListFpagoAplica = aplicatipo;
			} //if

			return _ListFpago;
		}

		/// <summary>
		/// Indica que está forma de pago es para información adicional en el documento
		/// </summary>
		/// <param name="fp">Objeto fpago</param>
		public bool FpagoInfoAdicional(fpago fp)
		{
			if (fp == null)
			{
				throw new ArgumentNullException("fp", "No se especificó la forma de pago");
			}

			if (fp.tipopago != null && (fp.tipopago == (int)TipoPago.Cheque
				|| fp.tipopago == (int)TipoPago.TarjetaCredito
				|| fp.tipopago == (int)TipoPago.TarjetaDebito
				|| fp.tipopago == (int)TipoPago.ConsignacionBancaria
				|| fp.tipopago == (int)TipoPago.NotaCreditoCxP))
				return true;
			else
				return false;
		} //InfoAdicional

		/// <summary>
		/// Indica si la forma de pago junto con su Cuenta se puede registrar como abono a factura
		/// </summary>
		public bool FpagoPermiteAfectarDoc(fpago fp)
		{
			var ctasaplicadoc = new TipoCuentaEnum[] { TipoCuentaEnum.Efectivo, TipoCuentaEnum.Banco, TipoCuentaEnum.Anticipo, TipoCuentaEnum.Caja };
			bool permite = UOW.CuentaRepo.CuentaPerteneceAlTipoEspecificado(fp.cuentaID, ctasaplicadoc, true);

			return permite;
		} //fpagoCtaPermiteAfectarDoc


		/// <summary>
		/// Obtiene una lista con todas las formas de pagos disponibles en el tenant
		/// </summary>
		public List<Entities.Results.CashFlow.FPagoResult> GetFpagoResults()
		{
			return DC.fpago.OrderBy(fp => fp.detalle)
				.Select(fp => new Entities.Results.CashFlow.FPagoResult()
				{
					codigo = fp.codigo,
					detalle = fp.detalle,
					cuentaID = fp.cuentaID
				}).ToList();
		}


		/// <summary>
		/// Obtiene una lista con todas las formas de pagos disponibles en el tenant
		/// </summary>
		/// <param name="fpagoID">Parámetro opcional. Si no se pasa el parámetro se listan todas</param>
		public List<Entities.Results.CashFlow.FPagoResult> GetFpagosResults(string fpagoID = null)
		{
			IQueryable<fpago> fps = DC.fpago.OrderBy(t => t.detalle);

			if (fpagoID != null)
				fps = fps.Where(q => q.codigo == fpagoID);


			var fpr = fps.Select(q => new Entities.Results.CashFlow.FPagoResult()
			{
				codigo = q.codigo,
				detalle = q.detalle,
				cuentaID = q.cuentaID,
				tipo = q.tipopago
			}).ToList();

			foreach (var f in fpr)
			{
				if (f.tipo == null)
				{
					f.nomtipo = "Sin tipo";
				}
				else
				{
					f.nomtipo = ConstantsHelper.GetDiccionario<TipoPago>().Where(imp => f.tipo.HasValue && (int)imp.Key == f.tipo.Value).FirstOrDefault().Value;
				}
			} // foreach

			return fpr;
		}


		/// <summary>
		/// Obtiene las formas de pago que son del tipo de cuenta pasada por parámetro
		/// </summary>
		/// <param name="tipcuenta">Tipo de la cuenta que debe asociar a la tabla fpago</param>
		/// <param name="mediodepago">Es opcional y recibe las constantes definidas en TipoPago</param>
		public List<fpago> FpagoPorTipoCuenta(TipoCuentaEnum tipcuenta, int? mediodepago = null)
		{
			List<fpago> listfp = new List<fpago>();
			try
			{
				var tipofp = tipcuenta.ToString();

				listfp = (from fp in DC.fpago
						  from ctas in DC.ctas
						  where fp.cuentaID.StartsWith(ctas.cuentaID) && ctas.tipocuentaEnum == tipofp
						  orderby fp.detalle
						  select fp).ToList();

				if (mediodepago != null)
				{
					listfp = listfp.Where(p => p.tipopago == mediodepago).ToList();
				}
			}
			catch (Exception e)
			{
				throw new ApplicationException("Error consultando cuentas del tipo especificado " + tipcuenta.ToString(), e);
			}

			return listfp.ToList();
		} //FpagoPorTipoCuenta


		/// <summary>
		/// Obtiene las formas de pago que son de los dos tipos de cuenta pasadas por parámetro
		/// </summary>
		/// <param name="tipcuenta">Tipo de la cuenta (Efectivo, Banco)</param>
		/// <param name="tipcuenta2">Otro tipo de la cuenta (Efectivo, Banco)</param>
		/// <param name="mediodepago">Es opcional y recibe las constantes definidas en TipoPago</param>
		public List<fpago> FpagoPorTipoCuenta(TipoCuentaEnum tipcuenta, TipoCuentaEnum tipcuenta2, int? mediodepago = null)
		{
			List<fpago> listfp = new List<fpago>();
			try
			{
				var tipofp = tipcuenta.ToString();
				var tipofp2 = tipcuenta2.ToString();

				listfp = (from fp in DC.fpago
						  from ctas in DC.ctas
						  where fp.cuentaID.StartsWith(ctas.cuentaID)
						  && (ctas.tipocuentaEnum == tipofp || ctas.tipocuentaEnum == tipofp2)
						  orderby fp.detalle
						  select fp).ToList();

				if (mediodepago != null)
				{
					listfp = listfp.Where(p => p.tipopago == mediodepago).ToList();
				}
			}
			catch (Exception e)
			{
				throw new ApplicationException("Error consultando cuentas del tipo especificado " + tipcuenta.ToString(), e);
			}

			return listfp.ToList();
		} //FpagoPorTipoCuenta


	} //Clase
}
