/*
 * Reads documents and their related rows for three uses: accounting, electronic invoicing and
 * payroll, and counts of documents and accounts left in incomplete states for the current
 * transaction's company. The electronic-document readers run one large projection query. They then
 * issue three more queries per returned document, one after another on the same context, to fill
 * the tax lists and labour contracts, so the cost grows with the number of rows. The counters
 * either compose LINQ over documento joined to tipodoc by type code, or send raw SQL through
 * ExecuteDbCommandScalar with the company id bound as @p0. One method writes: a raw SQL batch that
 * flags item and inventory rows for re-costing from a given date. The payroll periodicity check
 * groups accounting lines by contract-type and zone codes. It then tests each line's valorempresa
 * against that zone's alterno1 and alterno2 bounds.
 */
using AutoMapper;
using ERP.Constants;
using ERP.DAL.Repositories;
using ERP.DAL.Repositories.Configuration;
using ERP.Entities;
using ERP.Entities.DTO.Document;
using ERP.Entities.Results;
using ERP.Entities.Results.BillingElectronic;
using ERP.Entities.Results.Document;
using ERP.Entities.Results.Inventory;
using ERP.Entities.Results.Payroll;
using ERP.Integration.Dtos.Nomina;
using Microsoft.Data.SqlClient;
using Microsoft.EntityFrameworkCore;
using System;
using System.Collections.Generic;
using System.Linq;
using Z.EntityFramework.Plus;


namespace ERP.DAL
{
    public partial class DocumentRepositoryEF : RepositoryEF<documento>, IDocumentoRepository
    {

        /// <summary>
        /// Returns the accounting-movement transaction lines (tipomovcontable true) of one
        /// document, each wrapped in an ItTranDTO. An unknown document id gives an empty list. The
        /// rows are read without change tracking, so SaveChanges on this context does not persist
        /// edits made to the wrapped entities unless they are attached first.
        /// </summary>
        public List<ItTranDTO> GetItTransContable(int documentID)
        {
            // The single & between two plain column tests is translated into a SQL AND, with the
            // same rows as &&.
            return (from itt in DC.ittran.AsNoTracking()
                    where itt.documentoID == documentID
                          & itt.tipomovcontable == true
                    select new ItTranDTO()
                    {
                        ittranx = itt
                    }).ToList();
        }

        /// <summary>Documento dado (o sus documentos hijos, por docrela1ID) con los datos que usa la contabilización.</summary>
        private List<DocumentContabResult> GetDocumentosForContabResults(int documentID, bool hijos = false)
        {
            // With hijos false the filter is a primary-key match and yields at most one row. With
            // hijos true it returns every document whose docrela1ID equals documentID. Ordering by
            // id gives callers a stable sequence. Only the listed header columns are selected, so
            // no entity is materialized or tracked.
            return DC.documento
                .Where(d => hijos ? d.docrela1ID == documentID : d.id == documentID)
                .OrderBy(d => d.id)
                .Select(d => new DocumentContabResult
                {
                    id = d.id,
                    tipo = d.tipo,
                    numero = d.numero,
                    fecha = d.fecha,
                    empresaID = d.empresaID,
                    areadatosID = d.areadatosID,
                    terceroID = d.terceroID,
                    vrtotal = d.vrtotal,
                    anulado = d.anulado
                })
                .ToList();
        }

        /// <summary>
        /// Single throws InvalidOperationException when no document has this id, so callers must
        /// pass an id that exists.
        /// </summary>
        public DocumentContabResult GetDocumentForContabResult(int documentID)
        {
            return GetDocumentosForContabResults(documentID).Single();
        }

        /// <summary>
        /// Returns the documents linked through docrela1ID, possibly none, in ascending id order.
        /// </summary>
        public List<DocumentContabResult> GetDocumentHijosForContabResults(int docrela1ID)
        {
            return GetDocumentosForContabResults(docrela1ID, true);
        }

        /// <summary>
        /// Marks one article for re-costing from FechaDesde onward, with the start date included by
        /// &gt;=. ExecuteSqlRawAsync turns the {0} to {2} placeholders into SQL parameters, so the
        /// enum value, date and article id are bound rather than pasted into the text. The enum
        /// argument goes in as its underlying value.
        /// </summary>
        public async System.Threading.Tasks.Task UpdateMarcarDocumentosPendientesCosteo(DateTime FechaDesde, string ArticuloID)
        {
            // The first UPDATE reaches the document class through the documento and tipodoc joins.
            // The second filters itinvent directly on its own fecha, articuloID and clasedoc
            // columns, and sets estadocosto to a fixed code.
            await DC.Database.ExecuteSqlRawAsync(@"

        Update dbo.itart SET costerror={0} FROM dbo.itart it INNER JOIN dbo.documento d ON it.documentID=d.id 
            INNER JOIN tipodoc td ON d.tipo=td.codigo
        WHERE d.fecha>={1} AND td.clasedoc IN( 'FV','SC','NP') AND it.articuloID={2}

        UPDATE dbo.itinvent SET estadocosto=101 WHERE fecha>={1} AND articuloID={2} AND clasedoc IN( 'FV','SC','NP')",
           CostErrorEnum.PendientePorCosteo, FechaDesde, ArticuloID);
        }

        /// <summary>
        /// Builds the full electronic-document view, either for one document by id or, with
        /// buscarPorDocRela1ID true, for every document whose docrela1id equals documentID. The
        /// header query runs once. Then each row gets ValoresTax, ImpuestosNomina and Contratos
        /// from separate queries. The nomicontrato left join keeps documents without a payroll
        /// contract, and their contract fields come back null.
        /// </summary>
        private async System.Threading.Tasks.Task<List<DocumentElectronicBillingResult>> GetDocumentosForElectronicBillingResults(int documentID, bool buscarPorDocRela1ID = false)
        {
            // ValorServicios, ValorTransporte and ValorSeguros are 0 when valortax is null.
            // Otherwise services and insurance sum valorpesoexento plus valorpesogravado over the
            // itinvent rows of their type code, and transport sums credito. For example, service
            // rows of (100 + 50) and (0 + 30) give 180. ValorDescuentos is always dctocondic plus
            // the valorpdcto of the movimiento rows. FilePdf, FileXmls and FileZips keep only
            // attachments not deleted at either level: PDFs must be non-mobile with status 200,
            // XMLs need a file name, ZIPs need status 200.
            var documentos = from d in DC.documento
                             join nc in DC.nomicontrato on d.docnomicontratoID equals nc.id into nom
                             from n in nom.DefaultIfEmpty()
                             where (
                                 buscarPorDocRela1ID == false ? d.id == documentID : d.docrela1id == documentID
                                 )
                             select new DocumentElectronicBillingResult()
                             {
                                 // ExistMoneyAplEnabled is false without any subquery when saldo
                                 // is 0. Otherwise it is true when the document has an accounting
                                 // transaction line and either no apliincorpora row names it as
                                 // acreedorid, or such a row exists but no aplicacionanticipo
                                 // names it as documentoxcobrarid. Example: saldo 500, one
                                 // accounting line, no apliincorpora gives true. The same document
                                 // with both an apliincorpora and an aplicacionanticipo row gives
                                 // false. A document with no accounting lines gives false.
                                 Id = d.id,
                                 EstadoFE = (EstadoDocumentoFE)d.estadofe,
                                 ExistMoneyAplEnabled = d.saldo == 0 ? false : (from ittran in DC.ittran
                                                                                let apliincorpora = DC.apliincorpora.Where(s => s.acreedorid == d.id).Any()
                                                                                where ittran.documentoid == d.id && ittran.tipomovcontable == true && (apliincorpora == false || (apliincorpora == true && DC.aplicacionanticipo.Where(a => a.documentoxcobrarid == d.id).Any() == false))
                                                                                select ittran).Any(),
                                 claseDoc = d.tipodoc.clasedoc,
                                 empresaID = d.empresaID,
                                 departamentoID = d.departamentoID,
                                 documento = new DocTranResult
                                 {
                                     // The nested DocTranResult repeats the document id next to
                                     // the type id and type code read through the tipodoc
                                     // navigation.
                                     DocumentoId = d.id,
                                     TipoDocId = d.tipodoc.id,
                                     Tipo = d.tipodoc.codigo
                                 },
                                 Fecha = DocumentRepositoryEF.GetDocumentDateTime(d),
                                 Prefijo = d.prefijo,
                                 Numero = d.numero,
                                 FechaPago = d.fechapago,
                                 AutoxCorreo = d.tercero.autoxcorreo,
                                 EnvioFEmail = d.tercero.enviofemail,
                                 TerceroEmail = d.tercero.email,
                                 TerceroCodigo = d.tercero.codigoter,
                                 TerceroNombre = d.tercero.nombrecomercial,
                                 TerceroTelefono1 = d.tercero.tel1,
                                 TerceroTelefono2 = d.tercero.tel2,
                                 TerceroCelular = d.tercero.celular,
                                 TipoIdNombre = d.tercero.tipoid.nombre,
                                 TerceroId = d.tercero.id,
                                 TerceroNumeroId = d.tercero.numid,
                                 TiDocTeNb = d.tercero.tipoid.nombre,
                                 FelActEconomica = d.tercero.FelActEconomica,
                                 ClienteCliTributos = n.DynamicLinkOptionalValue,
                                 Nominaelectronica = d.tipodoc.nominaelectronica,
                                 NcUuid = d.ncuuid,
                                 DocRela1Prefijo = d.documento2.prefijo,
                                 DocRela1Numero = d.documento2.numero,
                                 DocRela1Fecha = d.documento2.fecha,
                                 DocNoAceptado = d.documento2.docnoaceptado,
                                 DocRela1Id = d.docrela1id,
                                 DocNomiContratoId = n.id,
                                 DocNomiContratoObservac = n.observac,
                                 DocNomiContratoDynamicLinkOptionalValue = n.DynamicLinkOptionalValue,
                                 Obsfe = d.obsfe,
                                 Observac = d.observac,
                                 Vence = d.vence,
                                 Valortax = d.valortax,
                                 ValorServicios = ((!d.valortax.HasValue ? 0 : DC.itinvent.Where(it => it.documentoid == d.id && it.clasedoc == TiposDato.ValorServicio.Codigo).Sum(it => it.valorpesoexento + it.valorpesogravado))),
                                 ValorTransporte = ((!d.valortax.HasValue ? 0 : DC.itinvent.Where(it => it.documentoid == d.id && it.clasedoc == TiposDato.ValorTransporte.Codigo).Sum(it => it.credito))),
                                 ValorSeguros = ((!d.valortax.HasValue ? 0 : DC.itinvent.Where(it => it.documentoid == d.id && it.clasedoc == TiposDato.ValorSeguro.Codigo).Sum(it => it.valorpesoexento + it.valorpesogravado))),
                                 ValorDescuentos = d.dctocondic + (from itinvent in DC.itinvent
                                                                   where itinvent.documentoid == d.id && itinvent.movimiento == true
                                                                   select itinvent.valorpdcto).Sum(),
                                 FilePdf = (from att in DC.attachareachild
                                            join atd in DC.attachdocument on att.attachdocumentID equals atd.id
                                            where atd.deleted == false && att.deleted == false
                                            && atd.documentoID == d.id && atd.origenmobile == false
                                            && atd.formaarchivoID == FormaArchivo.PDFTemporal && atd.filestatuscode == 200
                                            select att).ToList(),
                                 FileXmls = (from att in DC.attachareachild
                                             join atd in DC.attachdocument on att.attachdocumentID equals atd.id
                                             where atd.deleted == false && att.deleted == false
                                             && atd.documentoID == d.id
                                             && atd.formaarchivoID == FormaArchivo.UBL21_2 && atd.NomArchivo != null
                                             select att).ToList(),
                                 FileZips = (from att in DC.attachareachild
                                             join atd in DC.attachdocument on att.attachdocumentID equals atd.id
                                             where atd.deleted == false && att.deleted == false
                                             && atd.documentoID == d.id
                                             && atd.formaarchivoID == FormaArchivo.Zip && atd.filestatuscode == 200
                                             select att).ToList(),
                                 itDependencyFE = (from ittran in DC.ittran
                                                  join ittr in DC.ittran on new { ittran.documentoid, ittran.itemid } equals new { ittr.documentoid, itemid = ittr.hijoitemid }
                                                  join ad in DC.attachdependencia on new { ID_t1 = ittr.id, tipacreedor_t1 = ittr.tabla } equals new { ID_t1 = ad.ITTRANID, tipacreedor_t1 = ad.tipoitran } into ad_join
                                                  from ad in ad_join.DefaultIfEmpty()
                                                  where ittran.documentoid == d.id && ittran.logfechacreacion >= new DateTime(2022, 1, 1)
                                                  select new
                                                  {
                                                      // Each dependency row pairs a transaction line with
                                                      // a line of the same document whose hijoitemid
                                                      // equals its itemid. The attachdependencia left join
                                                      // adds ValorVerificador, which is null when no row
                                                      // matches the child's id and table. Only lines
                                                      // created on or after a fixed cutoff are included. A
                                                      // parent line with several child lines appears once
                                                      // per child.
                                                      DocumentoID = ittran.documentoid,
                                                      ItemID = ittran.itemid,
                                                      TercDocDependenID = ittran.terceroid,
                                                      ValorVerificador = ad.VALORVERIFICADOR
                                                  }).ToList(),
                                 Provider = ""
                             };

            // Runs the header query, including the attachment and dependency collections in the
            // projection. GetDocumentDateTime runs in memory on each materialized document, which
            // EF Core allows in the final projection.
            var resultados = await documentos.ToListAsync();

            // The follow-up queries are awaited one at a time because a DbContext does not support
            // concurrent operations. Each document costs three extra round trips, so a list of 50
            // documents means 150 more queries.
            foreach (var item in resultados)
            {
                // When the document has no payroll contract, every tax row of the document is
                // taken. When it has one, only rows with ItemId above 0 are taken, leaving the
                // ItemId 0 rows to ImpuestosNomina below.
                item.ValoresTax = await DC.itimpuesto.AsNoTracking().Where(it => it.documentoID == item.Id && (!item.DocNomiContratoId.HasValue || it.ItemId > 0)).Select(impuesto => new ItImpuestoResutl
                {
                    cuentaimpuestoID = impuesto.cuentaimpuestoID,
                    cuentapagarid = impuesto.cuentapagarid,
                    descuento = impuesto.descuento,
                    factor = impuesto.factor,
                    ID = impuesto.ID,
                    documentoID = impuesto.documentoID,
                    itemID = impuesto.itemID,
                    valorbase = impuesto.valorbase
                }).ToListAsync();

                // Tax rows with ItemId 0 are the payroll-level taxes. For a document without a
                // contract they also appear in ValoresTax, since that list then takes every row.
                item.ImpuestosNomina = await DC.itimpuesto.AsNoTracking().Where(it => it.documentoID == item.Id && it.ItemId == 0).Select(impuesto => new ItImpuestoResutl
                {
                    cuentaimpuestoID = impuesto.cuentaimpuestoID,
                    cuentapagarid = impuesto.cuentapagarid,
                    descuento = impuesto.descuento,
                    factor = impuesto.factor,
                    ID = impuesto.ID,
                    documentoID = impuesto.documentoID,
                    itemID = impuesto.itemID,
                    valorbase = impuesto.valorbase
                }).ToListAsync();

                // Contracts are matched by docnomiID equal to the document id, not through the
                // document's own docnomicontratoID, so one document can carry several contracts.
                // TercEdCrEd is a correlated subquery on centrored that yields null when the third
                // party's centroredesid matches no row.
                var contratos = await DC.nomicontrato.AsNoTracking().Where(c => c.docnomiID == item.Id).Select(c => new ContratoLaboralResult
                {
                    Id = c.id,
                    docNomiID = c.docnomiID,
                    Codigo = c.codigo,
                    Cargo = c.cargo,
                    CuNo = c.cuno,
                    CuNoAp = c.cunoap,
                    Finalizado = c.finalizado,
                    TipoContratoCodigo = c.tipoContrato.codigo,
                    TipoZonaCodigo = c.tipoZona.codigo,
                    FormaPago = c.formaPago,
                    TipoTerTdEdCodigo = c.tipoter.codigo,
                    TercEdDocEdNuId = c.tercerloc.numid,
                    TercEdDocEdTeNb = c.tercerloc.tipoid.nombre,
                    SubTipoPro = c.tercerloc.subtipotercero,
                    TercEdNb = c.tercerloc.nombre,
                    TercEdCrEd = (from cr in DC.centrored
                                  where cr.id == c.tercerloc.centroredesid
                                  select cr.codigo).FirstOrDefault(),
                    CostoSn = c.centrocosto.sn,
                    CostoNb = c.centrocosto.nombre,
                    CostoNivel = c.centrocosto.nivel,
                    CostoOrden = c.centrocosto.orden,
                    SubConDetaAyudSN = c.subcentrocosto.sn,
                    SubConDetaAyudNB = c.subcentrocosto.nombre,
                    SubConDetaAyudNivel = c.subcentrocosto.nivel,
                    SubConDetaAyudOrden = c.subcentrocosto.orden,
                    MetdPgCodigo = c.metododepago.codigo,
                    CtBancoDetaPagoCodigo = c.cuentabancaria.codigo,
                    CtBancoNumero = c.cuentabancaria.numero,
                    TipoCta = c.cuentabancaria.tipocta,
                    CuentaBancHomologacodigo = c.cuentabancaria.CuentaBancHomologacodigo,
                    BanTerCuentaBancEDetaPagoNumId = c.cuentabancaria.cuentapagar.bancoterce.numid,
                    BanTerCuentaBancEDetaPagoTeNb = c.cuentabancaria.cuentapagar.bancoterce.tipoid.nombre,
                    BanTerCuentaBancEDetaPagoNombre = c.cuentabancaria.cuentapagar.bancoterce.nombre,
                    BanTerCuentaBancEDetaPagoDig = c.cuentabancaria.cuentapagar.bancoterce.digitoverif,
                    FecRetiro = c.FecRetiro,
                    FecIn = c.fecin,
                    SalBase = c.salbase,
                    FecFin = c.fecfin,
                    TipDura = c.cantiempo,
                    CantidadTiempo = c.cantiempo,
                    PerPagDiasRt = c.nominanoperiodosdomingostrab,
                    PerPagDiasSeisTrab = c.nominasabado,
                    PerDiasPago = c.nominaipagvaca
                }).ToListAsync();

                item.Contratos = contratos;
            }

            // Returns an empty list when no document matches, with ValoresTax, ImpuestosNomina and
            // Contratos filled for every element.
            return resultados;
        }

        /// <summary>
        /// First throws InvalidOperationException when the id matches no document, so callers get
        /// an exception rather than null.
        /// </summary>
        public async System.Threading.Tasks.Task<DocumentElectronicBillingResult> GetEletronicDocumentByIdResult(int documentID)
        {
            return (await GetDocumentosForElectronicBillingResults(documentID)).First();
        }

        /// <summary>
        /// Selects the documents waiting for electronic submission and builds the same view as the
        /// single-document reader. The base query keeps only non-annulled NoProcesado documents not
        /// flagged nofacturavalormenor. The optional state, date and class filters are then
        /// composed on top, and the result is cut to limitRows before the per-document follow-up
        /// queries. EmitirDocumentosPOSComoElectronico only affects the second validity rule.
        /// </summary>
        public async System.Threading.Tasks.Task<List<DocumentElectronicBillingResult>> GetEletronicDocumentsByStateResults(EstadoDocumentoFE[] estadosFEs, string[] claseDocs, int limitRows, DateTime? filtroFechaEstadoDesde, DateTime? filtroFechaEstadoHasta, bool EmitirDocumentosPOSComoElectronico = false)
        {
            // Only the Venta and Nomina classes can enter the first validity rule. A claseDocs
            // argument can narrow this pair but never add to it.
            string[] clasesDesinc = new string[] { TiposClaseComprobante.Venta.Codigo, TiposClaseComprobante.Nomina.Codigo };
            // Joins the allowed classes with commas. With claseDocs null both codes are kept. With
            // claseDocs holding the Nomina code and some other code, only the Nomina code remains,
            // because other codes are not in clasesDesinc. The first validity rule then matches a
            // document when its clasedoc occurs inside this string.
            var stringclaseDocs = string.Join(",", clasesDesinc.Where(cl => claseDocs == null || claseDocs.Any(x => x == cl)).Select(c => c));
            // The left join on documents whose docrela1id is this document supplies DocNoAceptado,
            // which is null when there is no such child. The nomicontrato and nomitercofirma left
            // joins supply contract data. A document with several children or several firma rows
            // yields one row per combination, and each row counts toward limitRows.
            var documents = from d in DC.documento.Where(itran => itran.estadofe == (int)EstadoDocumentoFE.NoProcesado && !itran.anulado && !itran.nofacturavalormenor).AsNoTracking()
                            join dnc in DC.documento on d.id equals dnc.docrela1id into temp
                            from dnc in temp.DefaultIfEmpty()
                            join nc in DC.nomicontrato on d.docnomicontratoID equals nc.id into nomic
                            from n in nomic.DefaultIfEmpty()
                            join ntcf in DC.nomitercofirma on d.docnomicontratoID equals ntcf.docnomicontratoID into ncf
                            from ntncf in ncf.DefaultIfEmpty()
                            let isDocumentValid =
                            (d.tercero != null
                            && (d.tercero.tipoid != null && d.tercero.codigoter != "999999999999")
                            && (d.tercero.tipoid != null && d.tercero.tipoid.codigo != "0" && d.tercero.numid != null && d.tercero.numid != string.Empty)
                            && d.tipodoc != null && !string.IsNullOrEmpty(d.tipodoc.codigo) && string.Compare(d.numero, "0") > 0 && EF.Functions.Like(stringclaseDocs, '%' + d.tipodoc.clasedoc + '%'))
                            ||
                            (d.departamento.tercerodeptofe != null && d.departamento.tercerodeptofe.tipoid != null && d.departamento.tercerodeptofe.tipoid.codigo != "0" && d.departamento.tercerodeptofe.numid != null && d.departamento.tercerodeptofe.numid != string.Empty
                            && (d.tipodoc != null && d.tipodoc.clasedoc == TiposClaseComprobante.Pos.Codigo && EmitirDocumentosPOSComoElectronico)
                            && d.tipodoc != null && !string.IsNullOrEmpty(d.tipodoc.codigo) && string.Compare(d.numero, "0") > 0)
                            || (d.departamento.tercerodeptofe != null && d.departamento.tercerodeptofe.tipoid != null && d.departamento.tercerodeptofe.tipoid.codigo != "0" && d.departamento.tercerodeptofe.numid != null && d.departamento.tercerodeptofe.numid != string.Empty
                            && (d.tipodoc != null && d.tipodoc.clasedoc == TiposClaseComprobante.Nomina.Codigo)
                            && d.tipodoc != null && !string.IsNullOrEmpty(d.tipodoc.codigo) && string.Compare(d.numero, "0") > 0
                            && (d.tercero != null && d.tercero.tipoid != null && d.tercero.tipoid.codigo != null && d.tercero.tipoid.codigo != string.Empty && d.tercero.numid != null && d.tercero.numid != string.Empty))
                            select new DocumentElectronicBillingResult()
                            {
                                // isDocumentValid is projected for the caller and does not filter
                                // rows. It holds when any of three rules pass. First: the
                                // document's third party has an id type other than "0", a
                                // non-empty numid and a codigoter other than the listed literal,
                                // with a Venta or Nomina class. Second: the department's FE third
                                // party is identified, the class is Pos, and
                                // EmitirDocumentosPOSComoElectronico is on. Third: the
                                // department's FE third party and the document's third party are
                                // identified, with class Nomina. Every rule also needs a type code
                                // and a numero sorting after "0".
                                Id = d.id,
                                EstadoFE = (EstadoDocumentoFE)d.estadofe,
                                ExistMoneyAplEnabled = d.saldo == 0 ? false : (from ittran in DC.ittran
                                                                               let apliincorpora = DC.apliincorpora.Where(s => s.acreedorid == d.id).Any()
                                                                               where ittran.documentoid == d.id && ittran.tipomovcontable == true && (apliincorpora == false || (apliincorpora == true && DC.aplicacionanticipo.Where(a => a.documentoxcobrarid == d.id).Any() == false))
                                                                               select ittran).Any(),
                                isDocumentValid = isDocumentValid,
                                claseDoc = d.tipodoc.clasedoc,
                                empresaID = d.empresaID,
                                departamentoID = d.departamentoID,
                                documento = new DocTranResult
                                {
                                    // Unlike the single-document reader, DocNomiContratoId here
                                    // comes from the nomitercofirma join and DocNoAceptado comes
                                    // from the joined child document. A payroll document without a
                                    // firma row therefore has a null contract id, and its
                                    // ValoresTax below takes every tax row. ComentariosAutomaticos
                                    // is filled only by this reader.
                                    DocumentoId = d.id,
                                    TipoDocId = d.tipodoc.id,
                                    Tipo = d.tipodoc.codigo
                                },
                                DocRela1Prefijo = d.documento2.prefijo,
                                DocRela1Numero = d.documento2.numero,
                                DocRela1Fecha = d.documento2.fecha,
                                DocRela1Id = d.docrela1id,
                                DocNoAceptado = dnc.docnoaceptado,
                                Fecha = DocumentRepositoryEF.GetDocumentDateTime(d),
                                Prefijo = d.prefijo,
                                Numero = d.numero,
                                FechaPago = d.fechapago,
                                AutoxCorreo = d.tercero.autoxcorreo,
                                EnvioFEmail = d.tercero.enviofemail,
                                TerceroEmail = d.tercero.email,
                                TerceroCodigo = d.tercero.codigoter,
                                TerceroNombre = d.tercero.nombrecomercial,
                                TerceroTelefono1 = d.tercero.tel1,
                                TerceroTelefono2 = d.tercero.tel2,
                                TerceroCelular = d.tercero.celular,
                                TipoIdNombre = d.tercero.tipoid.nombre,
                                TerceroId = d.tercero.id,
                                TerceroNumeroId = d.tercero.numid,
                                TiDocTeNb = d.tercero.tipoid.nombre,
                                FelActEconomica = d.tercero.FelActEconomica,
                                ClienteCliTributos = n.DynamicLinkOptionalValue,
                                Nominaelectronica = d.tipodoc.nominaelectronica,
                                NcUuid = d.ncuuid,
                                DocNomiContratoId = ntncf.docnomicontratoID,
                                DocNomiContratoObservac = n.observac,
                                DocNomiContratoDynamicLinkOptionalValue = n.DynamicLinkOptionalValue,
                                Obsfe = d.obsfe,
                                Observac = d.observac,
                                Vence = d.vence,
                                Valortax = d.valortax,
                                ComentariosAutomaticos = d.ComentariosAutomaticos,
                                ValorServicios = ((!d.valortax.HasValue ? 0 : DC.itinvent.Where(it => it.documentoid == d.id && it.clasedoc == TiposDato.ValorServicio.Codigo).Sum(it => it.valorpesoexento + it.valorpesogravado))),
                                ValorTransporte = ((!d.valortax.HasValue ? 0 : DC.itinvent.Where(it => it.documentoid == d.id && it.clasedoc == TiposDato.ValorTransporte.Codigo).Sum(it => it.credito))),
                                ValorSeguros = ((!d.valortax.HasValue ? 0 : DC.itinvent.Where(it => it.documentoid == d.id && it.clasedoc == TiposDato.ValorSeguro.Codigo).Sum(it => it.valorpesoexento + it.valorpesogravado))),
                                ValorDescuentos = d.dctocondic + (from itinvent in DC.itinvent
                                                                  where itinvent.documentoid == d.id && itinvent.movimiento == true
                                                                  select itinvent.valorpdcto).Sum(),
                                FilePdf = (from att in DC.attachareachild
                                           join atd in DC.attachdocument on att.attachdocumentID equals atd.id
                                           where atd.deleted == false && att.deleted == false
                                           && atd.documentoID == d.id && atd.origenmobile == false
                                           && atd.formaarchivoID == FormaArchivo.PDFTemporal && atd.filestatuscode == 200
                                           select att).ToList(),
                                FileXmls = (from att in DC.attachareachild
                                            join atd in DC.attachdocument on att.attachdocumentID equals atd.id
                                            where atd.deleted == false && att.deleted == false
                                            && atd.documentoID == d.id
                                            && atd.formaarchivoID == FormaArchivo.UBL21_2 && atd.NomArchivo != null
                                            select att).ToList(),
                                FileZips = (from att in DC.attachareachild
                                            join atd in DC.attachdocument on att.attachdocumentID equals atd.id
                                            where atd.deleted == false && att.deleted == false
                                            && atd.documentoID == d.id
                                            && atd.formaarchivoID == FormaArchivo.Zip && atd.filestatuscode == 200
                                            select att).ToList(),
                                itDependencyFE = (from ittran in DC.ittran
                                                  join ittr in DC.ittran on new { ittran.documentoid, ittran.itemid } equals new { ittr.documentoid, itemid = ittr.hijoitemid }
                                                  join ad in DC.attachdependencia on new { ID_t1 = ittr.id, tipacreedor_t1 = ittr.tabla } equals new { ID_t1 = ad.ITTRANID, tipacreedor_t1 = ad.tipoitran } into ad_join
                                                  from ad in ad_join.DefaultIfEmpty()
                                                  where ittran.documentoid == d.id
                                                  && (ittran.tipoitransaccion == TiposItTra.Cliente || ittran.tipoitransaccion == TiposItTra.Inventario)
                                                  && (d.tipodoc.clasedoc == TiposClaseComprobante.Venta.Codigo || d.tipodoc.clasedoc == TiposClaseComprobante.Pos.Codigo) && ittran.logfechacreacion >= new DateTime(2022, 1, 1) // se aplica solo para facturas de venta o pos
                                                  select new
                                                  {
                                                      // Dependencies here are limited to Cliente and
                                                      // Inventario transaction lines, and only for
                                                      // documents of the Venta or Pos class. Other classes
                                                      // get an empty list. The same creation-date cutoff
                                                      // and child-line pairing apply as in the
                                                      // single-document reader.
                                                      DocumentoID = ittran.documentoid,
                                                      ItemID = ittran.itemid,
                                                      TercDocDependenID = ittran.terceroid,
                                                      ValorVerificador = ad.VALORVERIFICADOR
                                                  }).ToList(),
                                Provider = ""
                            };

            // The base query already keeps only NoProcesado documents, so this filter narrows
            // those rows. An array without NoProcesado returns no documents.
            if (estadosFEs != null)
            {
                documents = from d in documents
                            where estadosFEs.Contains(d.EstadoFE)
                            select d;
            }

            // The date filter only applies when a start date is given. An end date passed without
            // a start date is ignored.
            if (filtroFechaEstadoDesde != null)
            {
                // Adding one day makes the end bound exclusive at the next midnight, so the whole
                // end day is covered. For example, an end of day 10 at 00:00 gives a limit of day
                // 11 at 00:00, and a state entry at day 10 18:00 is included.
                var fechaHastaLimite = filtroFechaEstadoHasta?.AddDays(1);
                // For each document, takes the latest itestadofe timestamp inside the range whose
                // state equals the document's current state, and sorts documents by it oldest
                // first. The let does not remove rows: a document with no matching entry gets a
                // null maximum, which SQL Server places first in ascending order.
                documents = from d in documents
                            let fechafechahora = (from itestadofe in DC.itestadofe
                                                  where itestadofe.documentID == d.Id
                                                  && itestadofe.estadofe == d.EstadoFE
                                                  where itestadofe.fechahora >= filtroFechaEstadoDesde.Value && (fechaHastaLimite == null || itestadofe.fechahora < fechaHastaLimite)
                                                  select itestadofe.fechahora).Max()
                            orderby fechafechahora ascending
                            select d;
            }

            // Exact class filter on top of the validity rules. This can keep classes that the
            // first validity rule would reject, such as Pos.
            if (claseDocs != null)
            {
                documents = from d in documents
                            where claseDocs.Contains(d.claseDoc)
                            select d;
            }

            // Take applies after all filters and ordering, so limitRows caps the joined header
            // rows returned from the database, duplicates from the joins included.
            var resultados = await documents.Take(limitRows).ToListAsync();

            // Runs the same three follow-up queries per document as the single-document reader,
            // one after another on the shared context.
            foreach (var item in resultados)
            {
                // The contract test uses the firma-based DocNomiContratoId, so the split between
                // ValoresTax and ImpuestosNomina follows whether a nomitercofirma row was found.
                item.ValoresTax = await DC.itimpuesto.AsNoTracking().Where(it => it.documentoID == item.Id && (!item.DocNomiContratoId.HasValue || it.ItemId > 0)).Select(impuesto => new ItImpuestoResutl
                {
                    cuentaimpuestoID = impuesto.cuentaimpuestoID,
                    cuentapagarid = impuesto.cuentapagarid,
                    descuento = impuesto.descuento,
                    factor = impuesto.factor,
                    ID = impuesto.ID,
                    documentoID = impuesto.documentoID,
                    itemID = impuesto.itemID,
                    valorbase = impuesto.valorbase
                }).ToListAsync();

                item.ImpuestosNomina = await DC.itimpuesto.AsNoTracking().Where(it => it.documentoID == item.Id && it.ItemId == 0).Select(impuesto => new ItImpuestoResutl
                {
                    cuentaimpuestoID = impuesto.cuentaimpuestoID,
                    cuentapagarid = impuesto.cuentapagarid,
                    descuento = impuesto.descuento,
                    factor = impuesto.factor,
                    ID = impuesto.ID,
                    documentoID = impuesto.documentoID,
                    itemID = impuesto.itemID,
                    valorbase = impuesto.valorbase
                }).ToListAsync();

                // Contracts are again matched by docnomiID equal to the document id, independent
                // of the firma join used for DocNomiContratoId.
                var contratos = await DC.nomicontrato.AsNoTracking().Where(c => c.docnomiID == item.Id).Select(c => new ContratoLaboralResult
                {
                    Id = c.id,
                    docNomiID = c.docnomiID,
                    Codigo = c.codigo,
                    Cargo = c.cargo,
                    CuNo = c.cuno,
                    CuNoAp = c.cunoap,
                    Finalizado = c.finalizado,
                    TipoContratoCodigo = c.tipoContrato.codigo,
                    TipoZonaCodigo = c.tipoZona.codigo,
                    FormaPago = c.formaPago,
                    TipoTerTdEdCodigo = c.tipoter.codigo,
                    TercEdDocEdNuId = c.tercerloc.numid,
                    TercEdDocEdTeNb = c.tercerloc.tipoid.nombre,
                    SubTipoPro = c.tercerloc.subtipotercero,
                    TercEdNb = c.tercerloc.nombre,
                    TercEdCrEd = (from cr in DC.centrored
                                  where cr.id == c.tercerloc.centroredesid
                                  select cr.codigo).FirstOrDefault(),
                    CostoSn = c.centrocosto.sn,
                    CostoNb = c.centrocosto.nombre,
                    CostoNivel = c.centrocosto.nivel,
                    CostoOrden = c.centrocosto.orden,
                    SubConDetaAyudSN = c.subcentrocosto.sn,
                    SubConDetaAyudNB = c.subcentrocosto.nombre,
                    SubConDetaAyudNivel = c.subcentrocosto.nivel,
                    SubConDetaAyudOrden = c.subcentrocosto.orden,
                    MetdPgCodigo = c.metododepago.codigo,
                    CtBancoDetaPagoCodigo = c.cuentabancaria.codigo,
                    CtBancoNumero = c.cuentabancaria.numero,
                    TipoCta = c.cuentabancaria.tipocta,
                    CuentaBancHomologacodigo = c.cuentabancaria.CuentaBancHomologacodigo,
                    BanTerCuentaBancEDetaPagoNumId = c.cuentabancaria.cuentapagar.bancoterce.numid,
                    BanTerCuentaBancEDetaPagoTeNb = c.cuentabancaria.cuentapagar.bancoterce.tipoid.nombre,
                    BanTerCuentaBancEDetaPagoNombre = c.cuentabancaria.cuentapagar.bancoterce.nombre,
                    BanTerCuentaBancEDetaPagoDig = c.cuentabancaria.cuentapagar.bancoterce.digitoverif,
                    FecRetiro = c.FecRetiro,
                    FecIn = c.fecin,
                    SalBase = c.salbase,
                    FecFin = c.fecfin,
                    TipDura = c.cantiempo,
                    CantidadTiempo = c.cantiempo,
                    PerPagDiasRt = c.nominanoperiodosdomingostrab,
                    PerPagDiasSeisTrab = c.nominasabado,
                    PerDiasPago = c.nominaipagvaca
                }).ToListAsync();

                item.Contratos = contratos;
            }

            // Empty when nothing passes the filters. Each element has its tax lists and contracts
            // filled.
            return resultados;
        }

        /// <summary>
        /// Returns the state history rows of one document. When the view carries a payroll contract
        /// id, only the rows of that contract are kept. With no contract id, rows of all contracts
        /// on the document are returned.
        /// </summary>
        public async System.Threading.Tasks.Task<List<ItEstadoFEResult>> GetItEstadoFEResults(DocumentElectronicBillingResult documentElectronicBillingResult)
        {
            var itestado = DC.itestadofe.Where(it => it.documentID == documentElectronicBillingResult.Id);

            // The extra filter is composed onto the same query, so a single SQL statement runs
            // with both conditions.
            if (documentElectronicBillingResult.DocNomiContratoId.HasValue)
            {
                itestado = itestado.Where(t => t.docnomicontratoID == documentElectronicBillingResult.DocNomiContratoId);
            }

            // No ordering is applied, so callers must not rely on the rows arriving in
            // chronological order.
            return await itestado.Select(it => new ItEstadoFEResult { Id = it.id, DocumentId = it.documentID, EstadoFE = it.estadofe, FechaHora = it.fechahora, Observac = it.observac }).ToListAsync();
        }

        /// <summary>
        /// Returns logfecreopkt when it has a value, otherwise logfecreo, which may also be null.
        /// </summary>
        private static DateTime? GetDocumentDateTime(documento doc)
        {
            if (doc.logfecreopkt == null) { return doc.logfecreo; }
            return doc.logfecreopkt;
        }

        /// <summary>
        /// Loads the payroll document of one contract whose type has Subtipodoc 5, together with
        /// its tipodoc, contract and optional nomitercofirma row. Returns null when no document
        /// matches.
        /// </summary>
        public async System.Threading.Tasks.Task<DocumentForElectronicPayRollResult> GetDocumentForElectronicPayRollResult(int docNomiContratoId, string Subtipodoc, bool eliminar = false)
        {
            // The inner joins drop documents without a contract or a tipodoc row. The
            // nomitercofirma left join keeps documents without a firma, with nomitercofirma null.
            // Several firma rows or several matching documents yield several results.
            var doc = (from d in DC.documento
                       join dnco in DC.nomicontrato on d.docnomicontratoID equals dnco.id
                       join td in DC.tipodoc on d.tipo equals td.codigo
                       join nom in DC.nomitercofirma on dnco.id equals nom.docnomicontratoID into temp
                       from t in temp.DefaultIfEmpty()
                       where d.docnomicontratoID == docNomiContratoId && td.Subtipodoc == 5
                       select new DocumentForElectronicPayRollResult
                       {
                           documento = d,
                           tipodoc = td,
                           nomitercofirma = t ?? null,
                           nomicontrato = dnco
                       }).ToList();
            // All matches are loaded first, then the first is returned with no ordering, so which
            // one comes back when there are several is not fixed.
            return doc.FirstOrDefault();

        }

        /// <summary>
        /// Counts the current company's non-annulled documents not yet imputado. Synchronized
        /// documents always count. Unsynchronized ones count unless their flow state is
        /// RecibidoEnServidor.
        /// </summary>
        public int GetConteoNoImputados()
        {
            // The estadofludoc test admits null, SinEstado and any state other than
            // RecibidoEnServidor. The explicit null check keeps documents that have no flow state.
            return DC.documento.Where(d => d.anulado == false && d.imputado == false
            && (d.sincronizado == true || (d.sincronizado == false && (d.estadofludoc == null || d.estadofludoc == EstadosFludoc.SinEstado.Codigo || d.estadofludoc != EstadosFludoc.RecibidoEnServidor.Codigo)))
            && d.empresaID == DC.CurrentTransactionEnterpriseID).Select(d => d.id).Count();
        }

        /// <summary>
        /// Same population as GetConteoNoImputados, but keyed on costeado being false.
        /// </summary>
        public int GetConteoNoCosteados()
        {
            return DC.documento.Where(d => d.anulado == false && d.costeado == false
            && (d.sincronizado == true || (d.sincronizado == false && (d.estadofludoc == null || d.estadofludoc == EstadosFludoc.SinEstado.Codigo || d.estadofludoc != EstadosFludoc.RecibidoEnServidor.Codigo)))
            && d.empresaID == DC.CurrentTransactionEnterpriseID).Select(d => d.id).Count();
        }

        /// <summary>
        /// Counts the current company's non-annulled documents that are unsynchronized and in
        /// RecibidoEnServidor state, which are exactly the rows the two counters above exclude.
        /// </summary>
        public int GetConteoNoVerificados()
        {
            return DC.documento.Where(d => d.anulado == false
            && (d.sincronizado == false && d.estadofludoc == EstadosFludoc.RecibidoEnServidor.Codigo)
            && d.empresaID == DC.CurrentTransactionEnterpriseID).Select(d => d.id).Count();
        }
        /// <summary>
        /// Same pending-verification condition, restricted to document types of the Pedido class
        /// through the tipodoc join on the type code.
        /// </summary>
        public int GetConteoPedidosNoVerificados()
        {
            return (from d in DC.documento
                    join td in DC.tipodoc on d.tipo equals td.codigo
                    where d.anulado == false
                    && (d.sincronizado == false && d.estadofludoc == EstadosFludoc.RecibidoEnServidor.Codigo)
                    && td.clasedoc == TiposClaseComprobante.Pedido.Codigo
                    && d.empresaID == DC.CurrentTransactionEnterpriseID
                    select d.id).Count();
        }

        /// <summary>
        /// Same condition for types of the FacturaDeVenta or NotaDebitoVenta class.
        /// </summary>
        public int GetConteoFacturasNoVerificados()
        {
            return (from d in DC.documento
                    join td in DC.tipodoc on d.tipo equals td.codigo
                    where d.anulado == false
                    && (d.sincronizado == false && d.estadofludoc == EstadosFludoc.RecibidoEnServidor.Codigo)
                    && (td.clasedoc == TiposClaseComprobante.FacturaDeVenta.Codigo || td.clasedoc == TiposClaseComprobante.NotaDebitoVenta.Codigo)
                    && d.empresaID == DC.CurrentTransactionEnterpriseID
                    select d.id).Count();
        }

        /// <summary>
        /// Same condition for types of the ReciboDeCaja class.
        /// </summary>
        public int GetConteoRecaudosNoVerificados()
        {
            return (from d in DC.documento
                    join td in DC.tipodoc on d.tipo equals td.codigo
                    where d.anulado == false
                    && (d.sincronizado == false && d.estadofludoc == EstadosFludoc.RecibidoEnServidor.Codigo)
                    && td.clasedoc == TiposClaseComprobante.ReciboDeCaja.Codigo
                    && d.empresaID == DC.CurrentTransactionEnterpriseID
                    select d.id).Count();
        }
        /// <summary>
        /// For payroll documents with accounting lines, compares each line's valorempresa against
        /// the bounds of its contract zone. Totals, matches and mismatches are added up. With
        /// soloDocumentos false, a detail row is also built for each mismatching line. Counts are
        /// taken over joined document-line rows, so a document with two qualifying lines counts
        /// twice.
        /// </summary>
        public async System.Threading.Tasks.Task<ResultadoConsultaDocsPeriocidadDifContrato> GetDocsPeriocidadDiferenteAPeriocidadContrato(bool soloConteo = true, bool soloDocumentos = true)
        {
            // Finds the distinct contract-type and zone-code pairs present among non-annulled,
            // numbered documents with type nivel 0, a nomitercofirma row, and accounting lines
            // with non-zero valorempresa. Only pairs in the listed combinations are kept, and the
            // whole query runs once as a single SQL statement.
            var docsProgramacion = (from dct in DC.documento.Where(d => d.anulado == false && string.Compare(d.numero, "0") > 0)
                                    join td in DC.tipodoc.Where(d => d.nivel == 0) on dct.tipo equals td.codigo
                                    join dnf in DC.nomitercofirma on dct.docnomicontratoID equals dnf.docnomicontratoID
                                    join it in DC.ittran.Where(t => t.tipomovcontable == true && t.valorempresa != 0) on dct.id equals it.documentoid
                                    group new { dct, td, dnf, it } by new { tc = dnf.nomicontrato.tipoContrato.codigo, tzc = dnf.nomicontrato.tipoZona.codigo } into g
                                    where ((g.Key.tc == "A" && g.Key.tzc == "ET1") ||
                                    (g.Key.tc == "A" && g.Key.tzc == "ET2") ||
                                    (g.Key.tc == "B" && g.Key.tzc != "ET2") ||
                                    (g.Key.tc == "O" && (g.Key.tzc != "A1" && g.Key.tzc != "A2" && g.Key.tzc != "A3")))
                                    select new
                                    {
                                        g.Key.tc,
                                        g.Key.tzc,
                                    })
                                    .Distinct();

            // The pairs are materialized, then projected in memory. docsQuincenales and
            // tzcPrograma are deferred queries that run only when counted or enumerated below.
            // Each use sends them to the database again.
            var documentos = from g in await docsProgramacion.ToListAsync()
                             select new
                             {
                                 g.tc,
                                 g.tzc,
                                 docsQuincenales = from dct in DC.documento.Include(d => d.documento2).Where(d => d.anulado == false && string.Compare(d.numero, "0") > 0)
                                                   join td in DC.tipodoc.Where(d => d.nivel == 0) on dct.tipo equals td.codigo
                                                   join dnf in DC.nomitercofirma on dct.docnomicontratoID equals dnf.docnomicontratoID
                                                   join it in DC.ittran.Where(t => t.tipomovcontable == true && t.valorempresa != 0) on dct.id equals it.documentoid
                                                   where (dnf.nomicontrato.tipoContrato.codigo == g.tc && dnf.nomicontrato.tipoZona.codigo == g.tzc)
                                                   select new { dct, td, dnf, it, tc = g.tc },
                                 tzcPrograma = from tz in DC.tipozona
                                               where tz.codigo == g.tzc
                                               select tz
                             };
            // Counters start at zero, and the incongruence list stays empty unless soloDocumentos
            // is false.
            var result = new ResultadoConsultaDocsPeriocidadDifContrato();

            // Enumerating the projection creates the per-pair query objects without touching the
            // database.
            var resultadoDocsProgramacion = documentos.ToList();
            foreach (var r in resultadoDocsProgramacion)
            {
                // Counts the rows whose valorempresa fits the zone bounds: for "A" inside
                // alterno1..alterno2 inclusive, for "B" above alterno1, for "O" at or above
                // alterno1 or at or below alterno2. Example for "A" with bounds 100 and 200: a
                // value of 150 counts and 250 does not. Each bound is read through a tipozona
                // subquery inside the count.
                var numDocP = await r.docsQuincenales.CountAsync(t => (r.tc == "A" && (t.it.valorempresa >= r.tzcPrograma.First().alterno1 && t.it.valorempresa <= r.tzcPrograma.First().alterno2)) || (r.tc == "B" && t.it.valorempresa > r.tzcPrograma.First().alterno1) || (r.tc == "O" && (t.it.valorempresa >= r.tzcPrograma.First().alterno1 || t.it.valorempresa <= r.tzcPrograma.First().alterno2)));

                // Each CountAsync is its own query. For a pair with 10 rows of which 7 fit,
                // DocumentosTotales grows by 10, DocumentosPeriocidad by 7 and
                // DocumentosPeridocidadDiferente by 3.
                result.DocumentosTotales += await r.docsQuincenales.CountAsync();
                result.DocumentosPeriocidad += numDocP;
                result.DocumentosPeridocidadDiferente += await r.docsQuincenales.CountAsync() - numDocP;

                // Detail rows are built only when soloDocumentos is false. The counts above are
                // always computed.
                if (!soloDocumentos)
                {
                    // Materializes every joined row of the pair. Each row then runs further
                    // queries for the salary average, the zone bounds and the contract
                    // periodicity.
                    foreach (var d in await r.docsQuincenales.ToListAsync())
                    {
                        // Calls DC.adm__promediosalarios with the document year and the firma's
                        // third-party id, and averages Promediosalarial over what it returns. When
                        // the call returns null, promedio stays null and is read as 0 further
                        // down.
                        var promedio = DC.adm__promediosalarios(d.dct.fecha.Year, d.dnf.tercero.id, false, true)?.Average(x => x.Promediosalarial);
                        // Rows with zero valorempresa produce no detail row.
                        if (d.it.valorempresa == 0)
                            continue;

                        // Repeats the bounds test in memory so that only mismatching rows are
                        // reported. Each First() call queries tipozona and throws
                        // InvalidOperationException if no zone has the code.
                        if ((r.tc == "A" && (d.it.valorempresa >= r.tzcPrograma.First().alterno1 && d.it.valorempresa <= r.tzcPrograma.First().alterno2)) || (r.tc == "B" && d.it.valorempresa > r.tzcPrograma.First().alterno1) || (r.tc == "O" && (d.it.valorempresa >= r.tzcPrograma.First().alterno1 || d.it.valorempresa <= r.tzcPrograma.First().alterno2)))
                        {
                            continue;
                        }

                        // The default periodicity follows the contract type: "A" and "B" map to
                        // Quincenal with 15 days, every other type to Mensual with 30 days.
                        var periocidadNomi = (r.tc == "A" || r.tc == "B") ? EmpleadoPeriocidad.Quincenal.Codigo : EmpleadoPeriocidad.Mensual.Codigo;
                        var diasPeriocidad = (r.tc == "A" || r.tc == "B") ? 15 : 30;
                        // For current contracts, the document date can override that default. A
                        // date equal to EndOfMonth() of itself gives Mensual and 30 days. For
                        // types "A" and "B", a date on the 15th (the first of the month plus 14
                        // days) gives Quincenal and 15 days. Other dates keep the default.
                        if (d.dnf.nomicontrato.contratovigente == true)
                        {
                            if (d.dct.fecha == d.dct.fecha.EndOfMonth())
                            {
                                periocidadNomi = EmpleadoPeriocidad.Mensual.Codigo;
                                diasPeriocidad = 30;
                            }
                            else if ((r.tc == "A" || r.tc == "B") && d.dct.fecha == new DateTime(d.dct.fecha.Year, d.dct.fecha.Month, 1).AddDays(14))
                            {
                                periocidadNomi = EmpleadoPeriocidad.Quincenal.Codigo;
                                diasPeriocidad = 15;
                            }
                        }

                        // contratoPeriocidad and diasPeriocidadContrato come from forasalary
                        // through two separate queries: true gives Quincenal and 15 days, false or
                        // null gives Mensual and 30 days. The documento text is tipo, a dash, then
                        // prefix and number, with the prefix omitted when empty. valorIncongruente
                        // is credito minus valorempresa minus the average: 1000 − 300 − 200 gives
                        // 500.
                        var docInc = new DocumentosIncongruentesNomiResult
                        {
                            periocidadContrato = r.tc,
                            tipoZona = r.tzc,
                            periocidadProgramacionDocumento = periocidadNomi,
                            diasPeriocidadnomi = diasPeriocidad,
                            contratoPeriocidad = (from c in DC.nomicontrato
                                                  where c.id == d.dnf.docnomicontratoID
                                                  select (c.forasalary ?? false) ? EmpleadoPeriocidad.Quincenal.Codigo : EmpleadoPeriocidad.Mensual.Codigo).First(),
                            diasPeriocidadContrato = (from c in DC.nomicontrato
                                                      where c.id == d.dnf.docnomicontratoID
                                                      select (c.forasalary ?? false) ? 15 : 30).First(),
                            docNomincontratoId = d.dnf.docnomicontratoID,
                            contrato = (d.dnf.nomicontrato.docnomi.prefijo ?? "") + d.dnf.nomicontrato.docnomi.numero,
                            forasalary = d.dnf.nomicontrato.forasalary,
                            documentoID = d.dnf.documentoID,
                            documento = d.dct.tipo + "-" + ((d.dct.prefijo ?? "") == "" ? d.dct.numero.ToString() : (d.dct.prefijo + d.dct.numero)),
                            fecha = d.dct.fecha,
                            tercero = d.dnf.tercero.razonSocial,
                            vrBase = d.it.credito,
                            valorEmpresa = d.it.valorempresa,
                            SalarioPromedio1 = promedio ?? 0,
                            ItemIndex = d.it.itemindex,
                            valorIncongruente = d.it.credito - d.it.valorempresa - (promedio ?? 0),
                            LicEmpresaCodigo = d.dct.LicConceptoNomiEmpresaCodigo,
                            tipoContrato = d.dnf.nomicontrato.tipoContrato.codigo,
                            dctoReferenciaFE = d.dct.docrela1id,
                            dctoReferenciaFEPrefijo = d.dct.documento2.prefijo,
                            dctoReferenciaFENUmero = d.dct.documento2.numero,
                            dctoReferenciaFEFecha = d.dct.documento2.fecha,
                            dctoReferenciaFETipo = d.dct.documento2.tipo,
                            FechaInicial = d.dnf.nomicontrato.fecin,
                            FechaFinal = d.dnf.nomicontrato.fecfin
                        };

                        // Only lines that failed the bounds test reach this point.
                        result.DocumentosConIncongruencias.Add(docInc);
                    }
                }
            }
            // Returns the totals and, when requested, the list of mismatching lines.
            return result;
        }

        /// <summary>Documentos de traslado de inventario (de la clase dada) de la empresa en el rango de fechas.</summary>
        private IQueryable<DocSoliciTrasladoInventResult> GetAllTrasladoInventarioQueryable(string claseDoc, DateTime fechaini, DateTime fechafin, int empresaID)
        {
            // Both date bounds are inclusive and are compared as full DateTime values. The query
            // is returned uncomposed and unexecuted, so callers can add filters before it runs.
            return from d in DC.documento
                   join td in DC.tipodoc on d.tipo equals td.codigo
                   where td.clasedoc == claseDoc && d.anulado == false && d.empresaID == empresaID && d.fecha >= fechaini && d.fecha <= fechafin
                   select new DocSoliciTrasladoInventResult { d = d, nomtipodoc = td.nombre };
        }

        /// <summary>
        /// Keeps the transfer documents whose flow state is null or SinEstado. The result is still
        /// a deferred query, so it runs only when the caller enumerates it.
        /// </summary>
        public IQueryable<DocSoliciTrasladoInventResult> GetSolicitudesTrasladoInventarioPendientesQueryable(string claseDoc, DateTime fechaini, DateTime fechafin, int empresaID)
        {
            return (from s in GetAllTrasladoInventarioQueryable(claseDoc, fechaini, fechafin, empresaID)
                    where s.d.estadofludoc == null || s.d.estadofludoc == EstadosFludoc.SinEstado.Codigo
                    select s);
        }

        /// <summary>
        /// Same pending-verification condition as the other counters, for types of the
        /// TrasladoEntreBodegas class.
        /// </summary>
        public int GetConteoTrasladosBodegaNoVerificados()
        {
            return (from d in DC.documento
                    join td in DC.tipodoc on d.tipo equals td.codigo
                    where d.anulado == false
                    && (d.sincronizado == false && d.estadofludoc == EstadosFludoc.RecibidoEnServidor.Codigo)
                    && td.clasedoc == TiposClaseComprobante.TrasladoEntreBodegas.Codigo
                    && d.empresaID == DC.CurrentTransactionEnterpriseID
                    select d).Count();
        }

        public int GetConteoImpuDesigual()
        {
            return DC.ExecuteDbCommandScalar<int?>(@"SELECT COUNT(*)
                                                    FROM dbo.documento d
                                                    WHERE d.anulado=0 AND d.balanceado=0 AND d.empresaID=@p0", new object[] { DC.CurrentTransactionEnterpriseID }).GetValueOrDefault(0);
        }
        public int GetFacturasSinItems()
        {
            // The LEFT JOIN plus "it.documentid is null" keeps only documents with no itart row.
            // Only synchronized, non-annulled documents of the listed classes in the current
            // company are counted. The nolock hint reads tipodoc without taking shared locks.
            return DC.ExecuteDbCommandScalar<int?>(@"select count(d.id)
                                                from dbo.documento d INNER JOIN dbo.tipodoc td with(nolock) on td.codigo=d.tipo 
                                                LEFT JOIN itart it on it.documentid = d.id 
                                                where d.anulado=0 AND td.clasedoc in ('FV','FP','FS') 
                                                and d.sincronizado = 1 and it.documentid is null and d.empresaID=@p0", new object[] { DC.CurrentTransactionEnterpriseID }).GetValueOrDefault(0);
        }
        /// <summary>
        /// Counts distinct accounts that require a third party but have itcontab lines without one,
        /// on non-annulled documents. The company filter applies to the itcontab rows.
        /// </summary>
        public int GetCuentasSinTercero()
        {
            // The temporary table lives for the connection's session, so any copy left from an
            // earlier call on the same connection is dropped first. It holds one row per document
            // and account pair. The final SELECT returns the scalar, counting each account once no
            // matter how many documents it appears on.
            return DC.ExecuteDbCommandScalar<int?>(@"IF OBJECT_ID('tempdb..#tblcuentsinter') IS NOT NULL
                                                        DROP TABLE #tblcuentsinter

                                                    SELECT it.documentID, it.cuentaID
                                                    INTO #tblcuentsinter
                                                    FROM itcontab it 
                                                    INNER JOIN cuenta c ON c.codigo = it.cuentaid
                                                    WHERE c.reqteracum = 1 and it.terceroid is null and it.empresaID=@p0
                                                    group by it.documentID, it.cuentaID

                                                    SELECT Count (distinct t.cuentaid)
                                                    FROM #tblcuentsinter t INNER JOIN documento ON t.documentID = documento.id
                                                    WHERE documento.anulado = 0 ", new object[] { DC.CurrentTransactionEnterpriseID }).GetValueOrDefault(0);
        }
        /// <summary>
        /// Same two-step count as GetCuentasSinTercero for accounts that require a cost centre,
        /// using ccostoid and reqccoacum.
        /// </summary>
        public int GetCuentasSinCentroCosto()
        {
            return DC.ExecuteDbCommandScalar<int?>(@"IF OBJECT_ID('tempdb..#tblcuentsincco') IS NOT NULL
                                                        DROP TABLE #tblcuentsincco

                                                    SELECT it.documentID, it.cuentaID
                                                    INTO #tblcuentsincco
                                                    FROM itcontab it
                                                    inner join cuenta c with(nolock) on c.codigo = it.cuentaid 
                                                    WHERE c.reqccoacum = 1 and it.ccostoid is null and it.empresaID=@p0
                                                    GROUP BY it.documentID, it.cuentaID

                                                    SELECT Count (distinct t.cuentaid)
                                                    FROM #tblcuentsincco t INNER JOIN documento ON t.documentID = documento.id
                                                    WHERE documento.anulado = 0 ", new object[] { DC.CurrentTransactionEnterpriseID }).GetValueOrDefault(0);
        }
        /// <summary>
        /// Counts in one statement the distinct accounts that require a related document but have
        /// itcontab lines with a null docrelaid on non-annulled documents. The account and company
        /// conditions read columns of itcontab and cuenta.
        /// </summary>
        public int GetCuentasSinDocRela()
        {
            return DC.ExecuteDbCommandScalar<int?>(@"SELECT Count (distinct it.cuentaid)
                                                    from documento d inner join itcontab it with(nolock) on it.documentid = d.id 
                                                    inner join cuenta c with(nolock) on c.codigo = it.cuentaid 
                                            where anulado = 0 and c.reqdocacum = 1 and it.docrelaid is null and it.empresaID=@p0 ", new object[] { DC.CurrentTransactionEnterpriseID }).GetValueOrDefault(0);
        }
        /// <summary>
        /// Lists the item rows flagged recreacosto, one result per distinct document, article and
        /// numero1 combination.
        /// </summary>
        public async System.Threading.Tasks.Task<List<ArticuloRecosteoResult>> GetConteoArticulosConOrigenReajusteCosto()
        {
            // Grouping by the document fields and the article code collapses repeated item lines
            // of the same article in one document into a single result. Distinct then removes any
            // remaining identical projections.
            return await (from a in DC.itart
                          where a.recreacosto == true
                          orderby a.articuloID, a.documentID
                          group a by new
                          {
                              a.documentID,
                              a.articulo.codigo,
                              a.articuloID,
                              a.numero1,
                              a.documento.tipo,
                              a.documento.prefijo,
                              a.documento.numero,
                              a.documento.docrela1id
                          } into g
                          select new ArticuloRecosteoResult
                          {
                              // EntradaDoc is "S" when numero1 is one of the five listed values
                              // and "N" otherwise. PrefNumDoc joins tipo, a dash, then prefix and
                              // number, with the prefix left out when null or empty. For example,
                              // a document with no prefix and number 12 gives tipo followed by
                              // "-12".
                              ArticuloCod = g.Key.codigo,
                              ArticuloID = g.Key.articuloID,
                              DocumentoID = g.Key.documentID,

                              EntradaDoc = g.Key.numero1 == ValoresNumero1.EntradaCompra
                              || g.Key.numero1 == ValoresNumero1.EntradaCambioCosto
                              || g.Key.numero1 == ValoresNumero1.EntradaDevolucionCompra
                              || g.Key.numero1 == ValoresNumero1.EntradaProduccion
                              || g.Key.numero1 == ValoresNumero1.SalidaTransferenciaCosto
                                ? "S" : "N",
                              PrefNumDoc = g.Key.tipo + '-' + ((g.Key.prefijo ?? "") == "" ? g.Key.numero.ToString() : (g.Key.prefijo + g.Key.numero)),
                              DocumentoTip = g.Key.tipo,
                              DocumentoRecID = g.Key.docrela1id
                          }).Distinct().ToListAsync();
        }
        /// <summary>
        /// Counts the process rows in the SinIniciar, Procesando or Reintentando state. It is not
        /// scoped to the current company.
        /// </summary>
        public async System.Threading.Tasks.Task<int> GetConteoProcesosPendientes()
        {
            return await DC.proceso.Where(t => t.estado == EstadoJobChildJob.SinIniciar || t.estado == EstadoJobChildJob.Procesando || t.estado == EstadoJobChildJob.Reintentando).CountAsync();
        }
    }
}
