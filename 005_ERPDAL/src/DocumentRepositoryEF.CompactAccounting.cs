/*
 * Compares each document's accounting lines (itcontab) against its inventory lines (itinvent) and
 * lists the documents where they disagree, either line by line or by summed cost. It also compacts
 * the article-level accounting lines of given documents into per-account totals, recording those
 * documents in dbo.tmpdocresucontab. It then recomputes document debit and credit totals and drops
 * or rebuilds three indexed views over itcontab. CreateAndFillTmpDocResuContab creates
 * tmpdocresucontab, which the detailed comparison and ProcessCompactAccounting both reference, so
 * it has to run before them on a database where the table does not yet exist.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using System;
using System.Linq;
using System.Threading.Tasks;
using ERP.Entities.Results.Document;
using Microsoft.EntityFrameworkCore;
using System.Linq.Expressions;
using Fennetix.Common.Core.Extensions;
using Microsoft.Data.SqlClient;
using System.Runtime.CompilerServices;
using System.Text.RegularExpressions;
using System.Collections.Generic;
using System.Data.Common;
using ERP.Constants;

namespace ERP.DAL
{
    public partial class DocumentRepositoryEF : RepositoryEF<documento>, IDocumentoRepository
    { 

        public async Task<List<int>> GetDocumentsWithDiferencesBetweenInventoredAndAccountingResults(DateTime fromDate, DateTime toDate)
        {
            // Each temp table is dropped first because a table left in the same session would make
            // the CREATE TABLE fail. Lines are numbered per document by row_number over article,
            // warehouse, area, company, quantity and cost, then paired by document, row number,
            // article and warehouse. A document is returned when a paired quantity or cost
            // differs, when the inventory line's date differs from the document date, when a line
            // has no partner, when area or company differ, or when a voided document still has
            // non-zero amounts. Voided documents have their accounting quantity and cost zeroed.
            // For example, two accounting lines against one inventory line leave row 2 without a
            // partner, so the document is listed. The result is distinct ids in ascending order.
            var doc = (await DC.Set<DocumentFKField>().FromSqlRaw(@"
                            IF OBJECT_ID('tempdb..#movcontable') IS NOT NULL
                            DROP TABLE #movcontable

                            IF OBJECT_ID('tempdb..#movitinvent') IS NOT NULL
                            DROP TABLE #movitinvent

                            CREATE TABLE #movcontable(id int,fila int,empresaID int, areadatosID int,documentID int, anulado bit, articuloID nvarchar(15), bodegaID nvarchar(6), movcantidad numeric(15,4), movcosto numeric(15,2))
                            CREATE TABLE #movitinvent(id int,fila int,empresaID int, areadatosID int,documentID int, anulado bit, fechadoc date, fechaitinvet date, articuloID nvarchar(15), bodegaID nvarchar(6), movcantidad numeric(15,4), movcosto numeric(15,2))

 
                            INSERT INTO #movcontable
                            SELECT itc.id, 
                            row_number()over(partition by itc.documentID order by itc.documentid, itc.articuloID, itc.bodegaID, itc.areadatosID, itc.empresaID, CASE WHEN d.anulado=0 THEN itc.cantidad ELSE 0.0 END, CASE WHEN d.anulado=0 THEN (itc.debito-itc.credito) ELSE 0.0 END),
                            itc.empresaID,
                            itc.areadatosID,
                            itc.documentID, 
                            d.anulado,
                            itc.articuloID, itc.bodegaID, 
                            CASE WHEN d.anulado=0 THEN  itc.cantidad ELSE 0.0 END as cantidad, 
                            CASE WHEN d.anulado=0 THEN (itc.debito-itc.credito) ELSE 0.0 END as saldocosto
                            FROM dbo.itcontab itc inner join documento d on itc.documentid=d.id
			                            INNER JOIN tipodoc td ON d.tipo=td.codigo
			                            INNER JOIN articulo a ON itc.articuloID=a.codigo
			                            INNER JOIN cuenta ct ON itc.cuentaID = ct.codigo
                            WHERE td.clasedoc IN('FC','DC','FV','FP','FS','DV','DP','SC','NI','NJ','NP','SI','NT','NV','NC','SR','FR','DR','AB','AD','EG','RC','PC')
                            AND d.inventariado=1 AND itc.articuloID is not null and itc.bodegaID is not null 
                            AND a.tipo='A'
                            AND td.subtipodoc NOT IN('DCD')
                            AND (d.estado NOT IN(69) OR (d.estado=69 AND td.clasedoc NOT IN('FC','DC')))
                            AND ct.reqartacum=1
                            AND (d.fecha between @p0 and @p1)
                            AND (NOT EXISTS(SELECT 1 FROM tmpdocresucontab WHERE tmpdocresucontab.documentoID=d.id))
                            AND d.empresaID=@p2

                            INSERT INTO #movitinvent
                            SELECT iti.id, row_number()over(partition by iti.documentID  order by iti.documentid, iti.articuloID,iti.bodegaID, iti.areadatosID,iti.empresaID, iti.cantidad, (iti.vrcostototal)), 
                            iti.empresaID,
                            iti.areadatosID,
                            iti.documentID, 
                            d.anulado, d.fecha as fechadoc, iti.fecha as fechaitinvet,
                            iti.articuloID, iti.bodegaID, iti.cantidad, iti.vrcostototal
                            FROM dbo.itinvent iti inner join documento d on iti.documentID=d.id
                            WHERE d.inventariado=1 AND iti.clasedoc IN('FC','DC','FV','FP','FS','DV','DP','SC','NI','NJ','NP','SI','NT','NV','NC','SR','FR','DR','AB','AD','EG','RC','PC')
                            AND (d.fecha between @p0 and @p1)
                            AND (NOT EXISTS(SELECT 1 FROM tmpdocresucontab WHERE tmpdocresucontab.documentoID=d.id))
                            AND d.empresaID=@p2

                            SELECT DISTINCT t.documentID
                            FROM (
                            select COALESCE(t.documentID,t2.documentID) as documentID from #movitinvent t full join #movcontable t2 
	                            ON  t.documentID=t2.documentID AND t.fila=t2.fila AND t.articuloID = t2.articuloID AND t.bodegaID=t2.bodegaID
                            WHERE (t.movcantidad<>t2.movcantidad OR 
		                            t.movcosto <> t2.movcosto OR 
		                            t.fechadoc<>t.fechaitinvet OR 
		                            t.id is null or t2.id is null OR
		                            t.areadatosID <> t2.areadatosID OR
		                            t.empresaID <> t2.empresaID OR
		                            (t.anulado=1 AND (t.movcantidad<>0 OR t.movcosto<>0 ))) ) t inner join documento d ON t.documentID=d.id 
							                            inner join dbo.tipodoc td ON d.tipo=td.codigo
                            order by 1", fromDate, toDate, DC.CurrentTransactionEnterpriseID).ToListAsync()).Select(t => t.documentID).ToList();


            return doc;
        }

        public async Task<List<DocumentFKAndFields>> GetDocumentsWithDiferencesBetweenInventoredAndAccountingSummarizedResults(DateTime fromDate, DateTime toDate, int? topRows = 1000, DateTime? FechaDesde = null)
        {
            var set = DC.Set<DocumentFKAndFields>();

            // Costs are summed per company, area and document on each side: debito minus credito
            // for accounts with reqartacum=1 (zero when voided), against the summed vrcostototal
            // from itinvent. A document is kept only when the two sums, with missing taken as 0,
            // differ; a document with accounting total 0 and no inventory rows drops out.
            // ValorItart is the document's summed itart cost. ReContabilizar is 1 when the class
            // is not 'NT', ValorContable differs from ValorItart, and fecha is on or after @p4.
            // ReInventariar is 1 only when that class and value test fails, fecha is on or after
            // @p4, and the absolute ValorInventario differs from ValorItart. A null FechaDesde
            // therefore makes both flags 0. Inventariado becomes 0 if either flag is set, and
            // Imputado becomes 0 if ReContabilizar is set. Rows are sorted by date descending,
            // then document id.
            var script = @"
                        IF OBJECT_ID('tempdb..#movcontable') IS NOT NULL
                        DROP TABLE #movcontable

                        IF OBJECT_ID('tempdb..#movitinvent') IS NOT NULL
                        DROP TABLE #movitinvent

                        CREATE TABLE #movcontable(empresaID int, areadatosID int,documentID int, movcosto numeric(15,2))
                        CREATE TABLE #movitinvent(empresaID int, areadatosID int,documentID int, movcosto numeric(15,2))

                        INSERT INTO #movcontable
                        SELECT 
	                        itc.empresaID,
	                        itc.areadatosID,
	                        itc.documentID, 
	                        sum(CASE WHEN d.anulado=0 THEN (itc.debito-itc.credito) ELSE 0.0 END) as movcosto
                        FROM dbo.itcontab itc with(nolock) inner join documento d with(nolock) on itc.documentid=d.id
                           INNER JOIN tipodoc td with(nolock) ON d.tipo=td.codigo
                           INNER JOIN cuenta ct with(nolock) ON itc.cuentaID = ct.codigo
                        WHERE 0=0
                        AND d.inventariado=1
                        AND td.subtipodoc NOT IN('DCD')
                        AND (d.estado NOT IN(69) OR (d.estado=69 AND td.clasedoc NOT IN('FC','DC')))
                        AND ct.reqartacum=1
                        AND d.empresaID=@p2
                        --AND (@p0 is null or d.fecha between @p0 and @p1)
                        group by itc.empresaID,
	                        itc.areadatosID,
	                        itc.documentID 


                        INSERT INTO #movitinvent
                        SELECT 
	                        iti.empresaID,
	                        iti.areadatosID,
	                        iti.documentID, 
	                        sum(iti.vrcostototal) as vrcostototal
                        FROM dbo.itinvent iti with(nolock) 
                        WHERE 0=0
                        and iti.empresaID=@p2
                        --and (@p0 is null or iti.fecha between @p0 and @p1)
                        group by 
	                        iti.empresaID,
	                        iti.areadatosID,
	                        iti.documentID


                        select	top(@p3)
	                         r.DocumentoID 
	                        ,cast(td.clasedoc as nvarchar(4)) as Clasedoc
	                        ,cast(d.tipo as nvarchar(6)) as Tipo
	                        ,cast(numero as nvarchar(10)) as Numero
	                        ,cast(d.fecha as date) as Fecha
	                        ,coalesce(r.ValorContable,0.00) as ValorContable
	                        ,coalesce(r.ValorInventario,0.00) as ValorInventario
	                        ,coalesce(ita.ValorItart,0.00) as ValorItart
	                        ,cast(case when ita.ReContabilizar=1 or ita.ReInventariar = 1 then 0 else 1 end  as bit) as Inventariado
	                        ,cast(d.anulado as bit) as Anulado
	                        ,cast(case when ita.ReContabilizar = 1 then 0 else 1 end as bit) as Imputado
	                        ,cast(d.estadoproceso as int) as EstadoProceso
	                        ,coalesce(ita.ReContabilizar,cast(0 as bit)) as ReContabilizar
	                        ,coalesce(ita.ReInventariar,cast(0 as bit)) as ReInventariar
							,cast(p.cerrado as bit) as PeriodoCerrado
							,cast(0 as bit) as Seleccionado
                        from
                        (	select coalesce(t.documentID,t2.documentID) as DocumentoID
		                        ,((t.movcosto)) as ValorContable
		                        ,((t2.movcosto)) as ValorInventario
	                        from #movcontable t full join #movitinvent t2 on t2.documentID =t.documentID
	                        where ((t.movcosto is null or t2.movcosto is null) or coalesce(t.movcosto,0.0)<>coalesce(t2.movcosto,0.0))
                        )r inner join dbo.documento d on d.id=r.DocumentoID
						   inner join dbo.periodos p on p.id=d.periodoID
                           inner join dbo.tipodoc td on td.codigo=d.tipo
                           outer apply (select rx.ValorItart
											  ,cast(case when td.clasedoc!='NT' and valorContable!=rx.valorItart and d.fecha>=@p4 then 1 else 0 end as bit) ReContabilizar
											  ,cast(case when (case when td.clasedoc!='NT' and valorContable!=rx.valorItart then 1 else 0 end)=0 and d.fecha>=@p4 and  abs(valorInventario)!=rx.valorItart then 1 else 0 end as bit) ReInventariar
										from(
											   select sum(ix.vrcostototal) as ValorItart
											   from dbo.itart ix with(nolock)
											   where ix.documentID=r.DocumentoID
											   group by ix.documentID
											)rx
			                          )ita 
                        where coalesce(r.valorContable,0.0)<>coalesce(r.valorInventario,0.0)
                        order by 5 desc,2
                    ";

            // The array order fixes the @p0 to @p4 names used in the script.
            object[] o = new object[] { fromDate, toDate, DC.CurrentTransactionEnterpriseID
                ,topRows > 0 ? topRows :1000
                ,FechaDesde
            };

            var doc = (await set.FromSqlRaw(script, o).ToListAsync()).Select(t => t).ToList();

            return doc;
        }

        /// <summary>
        /// The table has documentoID as primary key. GROUP BY yields one row per document, and the
        /// NOT IN check skips documents already recorded, so the insert adds no duplicate keys.
        /// Documents are recorded when any of their itcontab lines carries ref1 '(INV)', the marker
        /// that ProcessCompactAccounting writes.
        /// </summary>
        public async Task CreateAndFillTmpDocResuContab()
        {
            await DC.Database.ExecuteSqlRawAsync(@"
                            IF OBJECT_ID (N'dbo.tmpdocresucontab', N'U') IS NULL
                            CREATE TABLE dbo.tmpdocresucontab(documentoID int NOT NULL PRIMARY KEY)

                            INSERT INTO tmpdocresucontab 
                            SELECT i.documentID
                            FROM dbo.itcontab i
                            WHERE i.ref1='(INV)'
                            AND i.documentID NOT IN(SELECT documentoID FROM tmpdocresucontab)
                            GROUP BY i.documentID
                    ");
        }

        public async Task ProcessCompactAccounting(string docsIdsToRegisterStr)
        {
            await DC.Database.ExecuteSqlRawAsync(@"

                                    INSERT INTO tmpdocresucontab 
                                    SELECT i.documentID
                                    FROM dbo.itcontab i
                                    WHERE i.documentID IN(SELECT pvalor FROM dbo.fnSplitTable({0},',')) AND i.articuloID IS NOT NULL
                                    AND i.documentID NOT IN(SELECT documentoID FROM tmpdocresucontab)
                                    GROUP BY i.documentID

                                    INSERT INTO dbo.itcontab(documentID,cuentaID,debito,credito,valorex,ccostoID,terceroID,areadatosID,empresaID,auto,ref1)
                                    SELECT
                                            i.documentID
                                            ,i.cuentaID
                                            ,sum(debito) as debito
                                            ,sum(credito) as credito
		                                    ,sum(valorex) as valorex
                                            ,i.ccostoID
		                                    ,i.terceroID
                                            ,i.areadatosID
                                            ,i.empresaID
		                                    ,i.auto
                                            ,'(INV)' as ref1
                                    FROM dbo.itcontab i
                                    WHERE i.documentID IN(SELECT pvalor FROM dbo.fnSplitTable({0},',')) AND i.articuloID IS NOT NULL
                                    GROUP BY
                                            i.ccostoID
                                            ,i.areadatosID
                                            ,i.cuentaID
		                                    ,i.terceroID
                                            ,i.empresaID
                                            ,i.documentID
		                                    ,i.auto
                                    
                                     IF @@ROWCOUNT>0
                                    BEGIN
                                        DELETE i FROM dbo.itcontab i WHERE i.documentID IN(SELECT pvalor FROM dbo.fnSplitTable({0},',')) AND i.articuloID IS NOT NULL
                                    END
                        ",docsIdsToRegisterStr);
        }

        /// <summary>
        /// There is no WHERE clause, so every document is updated. A document with no itcontab
        /// lines gets 0 in both totals through ISNULL.
        /// </summary>
        public async Task CalculateTotalBalanceDocument()
        {
            await DC.Database.ExecuteSqlRawAsync(@"
                    UPDATE documento SET vrtotaldebito = ISNULL((SELECT SUM(itc.debito) as totdebito FROM itcontab itc WHERE itc.documentID=documento.id),0),
					                    vrtotalcredito = ISNULL((SELECT SUM(itc.credito) as totcredito FROM itcontab itc WHERE itc.documentID=documento.id),0)
                        ");
        }

        /// <summary>
        /// With enable true, the view is created and then indexed; this assumes the view is absent,
        /// since CREATE VIEW fails on an existing one. With enable false, the view is dropped if
        /// present, and its indexes go with it.
        /// </summary>
        public async Task DisabledOrRecreateIndexViewvwContabSaldosCuenta(bool enable)
        {
            if (enable)
            {
                // GO is a client batch separator, not T-SQL, and CREATE VIEW must start its own
                // batch, so the script is split on GO lines (case-insensitive) and each piece runs
                // separately. SQL Server requires the unique clustered index before the
                // nonclustered ones on a view, which fixes the order of the pieces. The view
                // excludes voided documents and documents whose period equals the company's
                // periodoID, and it splits valorex into a debit part when positive and a credit
                // part when negative. COUNT_BIG(*) is required for an indexed view with GROUP BY.
                var stmts = Regex.Split(@"
                            CREATE VIEW [dbo].[vwContabSaldosCuenta]
                                    WITH SCHEMABINDING  
                            AS
                            SELECT	
		                            d.periodoID,
		                            p.fecha,
		                            i.cuentaID, 
                                    i.terceroID,
                                    i.ccostoID,
		                            i.areadatosID,
		                            i.empresaID,
                                    SUM(i.debito) debito,
                                    SUM(i.credito)credito,
		                            SUM(CASE WHEN i.valorex>0 THEN ISNULL(i.valorex,0) ELSE CAST(0 AS NUMERIC(15,2)) END) debitoex,
		                            SUM(CASE WHEN i.valorex<0 THEN ISNULL(ABS(i.valorex),0) ELSE CAST(0 AS NUMERIC(15,2)) END) creditoex,
                                    COUNT_BIG(*) big
                            FROM    dbo.itcontab i INNER JOIN dbo.[documento] d ON ( d.[id] =  i.documentID)
		                            INNER JOIN dbo.empresa e ON e.id=d.empresaID
		                            INNER JOIN dbo.periodos p ON p.id=d.periodoID
                            WHERE   d.anulado = 0
	                            AND d.periodoID<>e.periodoID
                            GROUP BY i.cuentaID,
		                             i.terceroID,
		                             i.ccostoID,
		                             i.areadatosID,
		                             i.empresaID,
		                             d.periodoID,
		                             p.fecha

                            GO

                            CREATE UNIQUE CLUSTERED INDEX [IX_vwContabSaldosCuenta] ON [dbo].[vwContabSaldosCuenta]
                            (
	                            cuentaID ASC,
	                            [terceroID] ASC,
	                            [ccostoID] ASC,
	                            [periodoID] ASC,
	                            [fecha] ASC,
	                            [areadatosID] ASC,
	                            [empresaID] ASC
                            )
                            GO

                            CREATE NONCLUSTERED INDEX [IX_vwSaldosCtas_cuentater] ON [dbo].[vwContabSaldosCuenta]
                            (
	                            [cuentaID] ASC,
	                            [terceroID] ASC
                            )
                            GO

                            CREATE NONCLUSTERED INDEX [IX_vwSaldosCtas_terceroID] ON [dbo].[vwContabSaldosCuenta]
                            (
	                            [terceroID] ASC
                            )
                            INCLUDE ( 	[areadatosID],
	                            [cuentaID],
	                            [empresaID])
                            GO

                                        ", "GO\r?\n", RegexOptions.IgnoreCase);

                foreach (var stmt in stmts)
                {
                    // CRLF pairs are removed and the piece is trimmed, so the whitespace left
                    // after the last GO becomes empty and is skipped.
                    var st2 = stmt.Replace("\r\n", string.Empty).Trim();

                    if (!string.IsNullOrEmpty(st2))
                    {
                        await DC.Database.ExecuteSqlRawAsync(st2);
                    }
                }
            }
            else
            {
                await DC.Database.ExecuteSqlRawAsync(@"
                                    IF Object_ID('[vwContabSaldosCuenta]') IS NOT NULL
                                        DROP VIEW [vwContabSaldosCuenta]
                                    ");
            }
        }

        public async Task DisabledOrRecreateIndexViewvwContabSaldosDocumento(bool enable)
        {
            if (enable)
            {
                // Same split-and-run sequence as the account view. This view keeps only accounts
                // with reqdocacum=1 and groups per document, related document and instalment
                // (cuotadocr), so its clustered key has to include all twelve grouping columns to
                // be unique.
                var stmts = Regex.Split(@"
                           CREATE VIEW [dbo].[vwContabSaldosDocumento]
                                    WITH SCHEMABINDING 
                            AS

                            SELECT	d.periodoID,
		                            p.fecha,
		                            i.cuentaID, 
		                            i.terceroID,
		                            i.ccostoID,
		                            d.id,
		                            i.docrelaID,
		                            d.tipo,
		                            d.numero,
		                            i.cuotadocr,
		                            SUM(i.debito)  debito, 
		                            SUM(i.credito) credito,
		                            SUM(CASE WHEN i.valorex>0.0 THEN ISNULL(i.valorex,0) ELSE 0 END)	  debitoex,
		                            SUM(CASE WHEN i.valorex<0.0 THEN ISNULL(ABS(i.valorex),0) ELSE 0 END) creditoex,
		                            i.areadatosID,
		                            i.empresaID,
		                            COUNT_BIG(*)	big
                            FROM dbo.itcontab i INNER JOIN dbo.documento d ON d.id = i.documentID
		                            INNER JOIN dbo.cuenta ct ON ct.codigo = i.cuentaID
		                            INNER JOIN dbo.empresa e ON e.id=d.empresaID
		                            INNER JOIN dbo.periodos p ON p.id=d.periodoID
                            WHERE d.anulado=0
	                            AND ct.reqdocacum=1
	                            AND d.periodoID<>e.periodoID
                            GROUP BY d.periodoID,
		                                p.fecha,
		                                i.cuentaID, 
                                        i.terceroID,
		                                i.ccostoID,
		                                d.id,
		                                i.docrelaID ,
		                                d.tipo,
		                                d.numero,
                                        i.cuotadocr,
		                                i.areadatosID,
		                                i.empresaID
                            GO

                            CREATE UNIQUE CLUSTERED INDEX [idx] ON [dbo].[vwContabSaldosDocumento]
                            (
	                            [id] ASC,
	                            [docrelaID] ASC,
	                            [cuentaID] ASC,
	                            [periodoID] ASC,
	                            [fecha] ASC,
	                            [tipo] ASC,
	                            [numero] ASC,
	                            [terceroID] ASC,
	                            [ccostoID] ASC,
	                            [cuotadocr] ASC,
	                            [areadatosID] ASC,
	                            [empresaID] ASC
                            )WITH (PAD_INDEX = OFF, STATISTICS_NORECOMPUTE = OFF, SORT_IN_TEMPDB = OFF, IGNORE_DUP_KEY = OFF, DROP_EXISTING = OFF, ONLINE = OFF, ALLOW_ROW_LOCKS = ON, ALLOW_PAGE_LOCKS = ON) ON [PRIMARY]
                            GO


                            CREATE NONCLUSTERED INDEX [IX_terceroID]
                                ON [dbo].[vwContabSaldosDocumento]([terceroID] ASC)
                                INCLUDE([areadatosID], [big], [ccostoID], [credito], [cuentaID], [cuotadocr], [debito], [docrelaID], [empresaID], [periodoID], [id], [numero], [tipo]);
                            GO

                            CREATE NONCLUSTERED INDEX [IX_spCxCX_fecha]
                            ON [dbo].[vwContabSaldosDocumento] ([fecha])
                            INCLUDE ([cuentaID],[terceroID],[ccostoID],[id],[docrelaID],[cuotadocr],[debito],[credito],[debitoex],[creditoex],[areadatosID],[empresaID])
                            GO

                                        ", "GO\r?\n", RegexOptions.IgnoreCase);

                foreach (var stmt in stmts)
                {
                    var st2 = stmt.Replace("\r\n", string.Empty).Trim();

                    if (!string.IsNullOrEmpty(st2))
                    {
                        await DC.Database.ExecuteSqlRawAsync(st2);
                    }
                }
            }
            else
            {
                await DC.Database.ExecuteSqlRawAsync(@"
                                    IF Object_ID('[vwContabSaldosDocumento]') IS NOT NULL
                                        DROP VIEW [vwContabSaldosDocumento]
                                    ");
            }
        }

        public async Task DisabledOrRecreateIndexvwIVAResu(bool enable)
        {
            if (enable)
            {
                // This view covers all documents, voided ones included, but voided documents
                // contribute 0 to valor and base. valor is credito minus debito, and base is the
                // absolute base made negative when the line has a debit.
                var stmts = Regex.Split(@"
                        
                   CREATE VIEW [dbo].[vwIVAResu]
                        with schemabinding
                        AS
                        Select itc.cuentaID
	                        ,SUM(isnull(case when doc.anulado=0 then itc.credito-itc.debito else 0 end,0.0)) as valor
	                        ,SUM(isnull(case when doc.anulado=0 then abs(itc.base)* case when itc.debito<>0.0 then -1 else 1 end else 0 end,0)) as base
	                        ,doc.anulado
	                        ,doc.tipo
	                        ,doc.fecha
	                        ,itc.terceroID
	                        ,itc.areadatosID
	                        ,itc.empresaID
	                        ,COUNT_BIG(*) big
                        From dbo.[documento] doc Inner JOIN dbo.itcontab itc ON doc.[id]=itc.documentID
                        group by itc.cuentaID,
	                        doc.anulado,
	                        doc.tipo,
	                        doc.fecha,
	                        itc.terceroID
	                        ,itc.areadatosID
	                        ,itc.empresaID

                        GO
                        CREATE UNIQUE CLUSTERED INDEX [IX_cluster]
                            ON [dbo].[vwIVAResu]([anulado] ASC, [cuentaID] ASC, [fecha] ASC, [terceroID] ASC, [tipo] ASC, [areadatosID] ASC, [empresaID] ASC);


                                        ", "GO\r?\n", RegexOptions.IgnoreCase);

                foreach (var stmt in stmts)
                {
                    var st2 = stmt.Replace("\r\n", string.Empty).Trim();

                    if (!string.IsNullOrEmpty(st2))
                    {
                        await DC.Database.ExecuteSqlRawAsync(st2);
                    }
                }
            }
            else
            {
                await DC.Database.ExecuteSqlRawAsync(@"
                                    IF Object_ID('[vwIVAResu]') IS NOT NULL
                                        DROP VIEW [vwIVAResu]
                                    ");
            }
        }


        #region Capacidad
        /// <summary>
        /// Single quotes in the name are doubled so it stays inside the T-SQL string literal, then
        /// it is wrapped in brackets inside OBJECT_ID. A null name yields "[]". The batch always
        /// returns one bit, which is read back as bool.
        /// </summary>
        public async Task<bool> ExistsObjectSQL(string name)
        {
            var safeName = name?.Replace("'", "''");

            return await DC.ExecuteDbCommandScalarAsync<bool>(@"
                                                        IF Object_ID('[" + safeName + @"]') IS NOT NULL
                                                            SELECT CAST(1 AS bit)
                                                        ELSE
                                                            SELECT CAST(0 AS bit)
                                            ");
        }
    #endregion
        }
}
