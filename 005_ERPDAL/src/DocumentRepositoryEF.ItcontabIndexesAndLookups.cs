/*
 * Holds data-access members of the document repository. One method drops or rebuilds a fixed set
 * of nonclustered indexes on the itcontab table by running raw SQL through the shared context DC.
 * The other methods are read queries over documento and its related tables. The index script is
 * built as one string, split on GO separators and run batch by batch, because GO is a client-side
 * batch marker that the server does not accept inside a command. GetMinDocumentDate and GetInfoDoc
 * read DC.CurrentTransactionEnterpriseID, so the current enterprise must be set before they are
 * called. The reloadData variants detach cached document entities from DC before querying, so the
 * values come from the database.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using Microsoft.EntityFrameworkCore;
using Z.EntityFramework.Plus;

namespace ERP.DAL
{
    public partial class DocumentRepositoryEF : Repositories.RepositoryEF<ERP.Entities.documento>, Repositories.IDocumentoRepository
    {
        /// <summary>
        /// When enable is true, this creates the itcontab indexes. Otherwise it drops each listed
        /// index by name if it exists. The CREATE statements have no existence check, so the
        /// indexes must be absent before calling with true: an existing index makes that batch
        /// throw. Batches that already ran stay applied, because each batch runs as its own
        /// command. Calling with false first and then with true rebuilds the whole set.
        /// </summary>
        public async Task DisabledOrRecreateIndexItcontab(bool enable)
        {
            if (enable)
            {
                // Each entry is one CREATE statement followed by a GO line, and that GO is where
                // the script is later split. A new entry must end with GO and a line break, or it
                // merges into the next batch and the combined text is sent as one command.
                List<string> indices = new List<string>();

                indices.Add(@"
                    CREATE NONCLUSTERED INDEX [IX_terceroID]
                        ON [dbo].[itcontab]([terceroID] ASC)
                        INCLUDE([documentID], [cuentaID], [debito], [credito], [ccostoID], [base], [detalle]);
                    GO");

                indices.Add(@"CREATE NONCLUSTERED INDEX [IX_cuentaID]
                    ON [dbo].[itcontab]([cuentaID] ASC)
                    INCLUDE([documentID], [debito], [credito], [terceroID], [ccostoID], [docrelaID], [cuotadocr], [detalle], [empresaID], [valorex]);
                GO
                ");


                indices.Add(@"CREATE NONCLUSTERED INDEX [IX_articuloID_cuentaID]
                    On [dbo].[itcontab]([articuloID] ASC, [cuentaID] ASC)
                    INCLUDE([documentID], [cantidad], [debito], [credito], [terceroID], [bodegaID], [presentacion], [factorpres]);


                GO
");

                indices.Add(@"CREATE NONCLUSTERED INDEX [IX_cuen_terce_ccost]
                    ON [dbo].[itcontab]([cuentaID] ASC, [terceroID] ASC, [ccostoID] ASC)
                    INCLUDE([documentID], [articuloID], [detalle], [debito], [credito]);


                GO
");

                indices.Add(@"CREATE NONCLUSTERED INDEX [IX_itcontab_ref1]
                    ON [dbo].[itcontab] ([ref1])
                    INCLUDE ([documentID])
                    GO
");

                indices.Add(@"CREATE NONCLUSTERED INDEX [IX_itcontab_ref2]
                    ON [dbo].[itcontab]([cuentaID] ASC, [ref2] ASC)
                    INCLUDE([documentID], [debito], [credito]);
                GO
");


                indices.Add(@"
                    CREATE NONCLUSTERED INDEX [IX_itcontab_docrelaID]
                    ON [dbo].[itcontab] ([docrelaID],[documentID])

                    GO
");

                indices.Add(@"
                    CREATE INDEX [IX_itcontab_docrela2ID] 
                    ON [dbo].[itcontab] ([docrelaID]) 
                    INCLUDE ([ccostoID], [credito], [cuentaID], [debito], [documentID], [terceroID])

                    GO
");

                // The four extra indexes keyed on documentID or cuentaID are added only when the
                // connection's database name is one of the two listed names. The drop branch lists
                // them for every database and relies on its IF EXISTS guard to skip them where
                // they were never created.
                if (new string[] { "bellevo", "pruebabellevo@" }.Contains(DC.Database.GetDbConnection().Database))
                {
                    indices.Add(@"
                      CREATE NONCLUSTERED INDEX [IX_itcontab_document_1_ID] ON [dbo].[itcontab]
                        (
	                        [documentID] ASC
                        )
                        INCLUDE ( 	[cuentaID],
	                        [debito],
	                        [credito],
	                        [terceroID],
	                        [base],
	                        [areadatosID],
	                        [empresaID]) 
                        GO
                 ");


                    indices.Add(@"
                    CREATE NONCLUSTERED INDEX [IX_itcontab_document_2_ID] ON [dbo].[itcontab]
                    (
	                    [documentID] ASC
                    )
                    INCLUDE ( 	[cuentaID],
	                    [debito],
	                    [credito],
	                    [terceroID],
	                    [ccostoID],
	                    [areadatosID],
	                    [empresaID],
	                    [valorex])
                    GO
					");

                    indices.Add(@"
                    CREATE NONCLUSTERED INDEX [IX_itcontab_document_3_ID] ON [dbo].[itcontab]
                    (
	                    [cuentaID] ASC
                    )
                    INCLUDE ( 	[documentID],
	                    [cantidad],
	                    [debito],
	                    [credito],
	                    [articuloID],
	                    [bodegaID],
	                    [presentacion],
	                    [factorpres],
	                    [areadatosID],
	                    [costerror],
	                    [empresaID])
                    GO
					");


                    indices.Add(@"
                    CREATE NONCLUSTERED INDEX [IX_itcontab_document_4_ID] ON [dbo].[itcontab]
                    (
	                    [documentID] ASC
                    )
                    INCLUDE ( 	[cuentaID],
	                    [debito],
	                    [credito],
	                    [terceroID],
	                    [ccostoID],
	                    [docrelaID],
	                    [cuotadocr],
	                    [areadatosID],
	                    [empresaID],
	                    [valorex])
                    GO
                    ");
                }

                // Concatenates all entries into one script, putting a CRLF before each, so the GO
                // ending one entry is followed by a line break and is matched by the split below.
                var eq = string.Empty;
                foreach (var item in indices)
                {
                    eq = $"{eq}\r\n{item}";
                }

                // The split is on GO followed by an optional CR and then LF, ignoring case. The
                // text before the first GO becomes the first command. What follows the last GO is
                // only whitespace, which the empty check below skips.
                var commands = System.Text.RegularExpressions.Regex.Split(eq, "GO\r?\n", System.Text.RegularExpressions.RegexOptions.IgnoreCase);
                foreach (var command in commands)
                {
                    // CRLF pairs are removed rather than replaced with spaces, so tokens on
                    // adjacent lines stay apart only through the indentation at the start of each
                    // line. Bare LF characters are left as they are.
                    var cc = command.Replace("\r\n", string.Empty).Trim();
                    if (!string.IsNullOrEmpty(cc))
                    {
                        // Batches run one at a time in list order. If one throws, the remaining
                        // batches are not executed.
                        var result = await DC.Database.ExecuteSqlRawAsync(cc);
                    }
                }
            }
            else
            {
                // Names every index the enable branch can create, including the four
                // database-specific ones. Each drop is guarded by a lookup in sys.indexes for that
                // name on itcontab, so repeating the call, or running it where some indexes are
                // missing, does not fail.
                List<string> indices = new List<string>();
                indices.Add("IX_articuloID_cuentaID");
                indices.Add("IX_cuen_terce_ccost");
                indices.Add("IX_cuentaID");
                indices.Add("IX_itcontab_docrela2ID");
                indices.Add("IX_itcontab_docrelaID");
                indices.Add("IX_itcontab_document_1_ID");
                indices.Add("IX_itcontab_document_2_ID");
                indices.Add("IX_itcontab_document_3_ID");
                indices.Add("IX_itcontab_document_4_ID");
                indices.Add("IX_itcontab_ref1");
                indices.Add("IX_itcontab_ref2");
                indices.Add("IX_terceroID");

                var eq = string.Empty;
                var table = "itcontab";
                foreach (var indice in indices)
                {
                    // Builds an IF EXISTS / DROP INDEX pair for each name and ends it with GO. The
                    // same split-and-run loop as the create branch then executes each pair as one
                    // command. The names come only from the fixed list above.
                    eq = $"{eq}\r\n" +
                                $@"
                                    IF EXISTS(SELECT * FROM sys.indexes WHERE name = '{indice}' AND object_id = OBJECT_ID('{table}'))
                                    DROP INDEX {indice} ON [{table}]
                                    GO
                                    ";
                }

                var commands = System.Text.RegularExpressions.Regex.Split(eq, "GO\r?\n", System.Text.RegularExpressions.RegexOptions.IgnoreCase);
                foreach (var command in commands)
                {
                    var cc = command.Replace("\r\n", string.Empty).Trim();
                    if (!string.IsNullOrEmpty(cc))
                    {
                        var result = await DC.Database.ExecuteSqlRawAsync(cc);
                    }
                }
            }
        }

        /// <summary>
        /// Returns the earliest fecha among documents whose empresaID is the current transaction
        /// enterprise, which is passed as the argument for the {0} placeholder.
        /// </summary>
        public async Task<DateTime> GetMinDocumentDate()
        {
            return await DC.ExecuteDbCommandScalarAsync<DateTime>("SELECT MIN(fecha) FROM documento WHERE empresaID={0}", DC.CurrentTransactionEnterpriseID);
        }

        /// <summary>
        /// Returns a non-voided document whose docrela1ID equals id. If clasedoc is given, the
        /// document's tipodoc must also have that clasedoc. The inner join on tipo = tipodoc.codigo
        /// also drops documents with no matching type row. id is converted with Convert.ToInt32, so
        /// a non-numeric string throws FormatException and null becomes 0. With several matches,
        /// FirstOrDefault returns one of them in no defined order; with none it returns null.
        /// </summary>
        public ERP.Entities.documento BuscarPorDocRela1ID(object id, string clasedoc = null)
        {
            var CHid = Convert.ToInt32(id);
            var query = from dat in DC.documento
                        join td in DC.tipodoc on dat.tipo equals td.codigo
                        where dat.docrela1ID == CHid && dat.anulado == false
                        select new { dat, td };

            // A null or empty clasedoc means no type filter.
            if (!string.IsNullOrEmpty(clasedoc))
            {
                query = query.Where(d => d.td.clasedoc == clasedoc);
            }

            Entities.documento doc = query.Select(r => r.dat).FirstOrDefault();

            return doc;
        }

        /// <summary>
        /// Resolves text such as "FV 123" or "FV-123" to a document id. The part before the
        /// separator must equal a tipodoc codigo. The part after is the number, left-padded with
        /// zeros to 10 characters to match the stored numero, so "FV 123" looks for numero
        /// "0000000123". Blank input returns null, and a null argument throws at Trim. Input that
        /// is not exactly two non-empty parts throws ApplicationException. SingleOrDefault throws
        /// when more than one document has that type and number.
        /// </summary>
        public int? GetdocIDBusquedaDir(string textobusqueda)
        {
            var textin = textobusqueda.Trim();
            if (string.IsNullOrEmpty(textin)) return null;
            if (!textin.Contains(" ") && !textin.Contains("-"))
            {
                throw new System.ApplicationException("El formato del texto debe contener el tipo y el número separado por un espacio en blanco o un '-'");
            }

            // Splitting on both characters means "FV 12-3" gives three parts and is rejected. A
            // double space also gives three parts, because the middle one is empty.
            var words = textin.Split(' ', '-');
            string tipKS = null;
            string num = null;
            if (words.Length == 2)
            {
                tipKS = words[0].Trim();
                num = words[1].Trim();
                if (string.IsNullOrEmpty(num)) { throw new System.ApplicationException("El texto ingresado no tiene el formato correcto"); }
                // PadLeft leaves a number of 10 or more characters unchanged. A longer number can
                // therefore only match a stored numero of exactly that text.
                num = num.PadLeft(10, '0');
                if (string.IsNullOrEmpty(tipKS)) { throw new System.ApplicationException("El texto ingresado no tiene el formato correcto"); }
            }
            else
            {
                throw new System.ApplicationException("El texto ingresado no tiene el formato correcto");
            }
            return (from q in DC.documento
                    join td in DC.tipodoc on q.tipo equals td.codigo
                    where td.codigo == tipKS && q.numero == num
                    select (int?)q.id)
                   .SingleOrDefault();
        }

        /// <summary>
        /// Returns non-voided documents whose estadofludoc equals estado. When FechaDesde is given,
        /// only documents dated on or after it are returned. The date filter is added
        /// conditionally, so a null FechaDesde does not restrict dates.
        /// </summary>
        public async Task<List<Entities.documento>> GetDocumentosPorEstadoFludoc(string estado, DateTime? FechaDesde = null)
        {

            var qDatos = from q in DC.documento
                         select q;

            if (FechaDesde != null)
            {
                qDatos = qDatos.Where(q => q.fecha >= FechaDesde);
            }

            qDatos = qDatos.Where(q => q.estadofludoc == estado && q.anulado == false);
            return await qDatos.ToListAsync();
        }

        /// <summary>
        /// Lists documents whose estadoproceso is in estadosprocesos, projected to QueueDocument
        /// together with their tipodoc. Passing documentoID narrows the result to at most that one
        /// document. The task is returned without being awaited, so query errors surface at the
        /// caller's await.
        /// </summary>
        public Task<List<ERP.Entities.Results.Document.QueueDocument>> GetQueueDocuments(int? documentoID = null,
            short[] estadosprocesos = null)
        {
            // With no states given, the queue covers estadoproceso 0, 2 and 3.
            if (estadosprocesos == null) estadosprocesos = new short[] { 0, 2, 3 };
            var qdocs = DC.documento
                    .Include(t => t.tipodoc)
                    .Where(d => estadosprocesos.Contains(d.estadoproceso))
                    .Select(d => new Entities.Results.Document.QueueDocument
                    {
                        documentoID = d.id,
                        estado = d.estado,
                        estadoproceso = d.estadoproceso,
                        estadohistorico = d.estadohistorico,
                        estadofludoc = d.estadofludoc,
                        numero = d.numero,
                        tipo = d.tipo,
                        TipoDoc = d.tipodoc,
                        versionfila = d.versionfila
                    });

            if (documentoID != null) qdocs = qdocs.Where(d => d.documentoID == documentoID);
            return qdocs.ToListAsync();
        }

        /// <summary>
        /// Builds mailing rows for documents dated from Fecha1 to Fecha2 inclusive whose tipo
        /// occurs inside the tipodocs string. Contains here is a substring test, so tipodocs can be
        /// a list such as "FV,NC". numero is converted to int and back, which drops leading zeros:
        /// "0000000123" becomes "123". A non-numeric numero makes that conversion fail. An empty
        /// Asunto or Mensaje falls back to fixed Spanish texts, and the default message includes
        /// the tipo and the trimmed number.
        /// </summary>
        public async Task<List<ERP.Entities.Results.Document.DocumentoComprobanteResult>> GetComprobantes(DateTime Fecha1, DateTime Fecha2, string tipodocs, string Asunto, string Mensaje)
        {

            return await DC.documento
                    .Include(t => t.tercero)
                    .Where(d => d.fecha >= Fecha1 & d.fecha <= Fecha2 & tipodocs.Contains(d.tipo))
                    .Select(d => new Entities.Results.Document.DocumentoComprobanteResult
                    {
                        tipo = d.tipo,
                        numero = Convert.ToInt32(d.numero).ToString().Trim(),
                        fecha = d.fecha,
                        nomcliente = d.tercero.nombrecompleto,
                        terceroID = d.terceroID1,
                        documentID = d.id,
                        correodestinatario = d.tercero.email,
                        asunto = !string.IsNullOrEmpty(Asunto) ? Asunto : "Factura de venta o comprobante a nombre de: ",
                        mensaje = !string.IsNullOrEmpty(Mensaje) ? Mensaje : "Saludos, Adjunto comprobante: " + d.tipo +
                                                                             Convert.ToInt32(d.numero)
                                                                                 .ToString()
                                                                                 .Trim() + ", en formato PDF"
                    }).ToListAsync();

        }

        /// <summary>
        /// Returns one FechaResult per distinct document fecha between perIni and perFin inclusive,
        /// with the same value in codigo and nombre. Grouping is on the full value, so two times on
        /// the same day give two rows. No ordering is applied.
        /// </summary>
        public List<ERP.Entities.Results.General.FechaResult> GetFechas(DateTime perIni, DateTime perFin)
        {
            var result = (from doc in DC.documento
                          where doc.fecha >= perIni && doc.fecha <= perFin
                          group doc by doc.fecha into gr
                          select new ERP.Entities.Results.General.FechaResult()
                          {
                              codigo = gr.Key,
                              nombre = gr.Key,
                          }).ToList();


            return result;

        }

        /// <summary>Proyección de la información básica de un documento.</summary>
        private static readonly System.Linq.Expressions.Expression<Func<ERP.Entities.documento, Entities.Results.Document.DocumentInfoResult>> SelectorDocinfo =
            d => new Entities.Results.Document.DocumentInfoResult
            {
                id = d.id,
                tipo = d.tipo,
                numero = d.numero,
                fecha = d.fecha,
                terceroID = d.terceroID,
                vrtotal = d.vrtotal,
                anulado = d.anulado
            };

        /// <summary>
        /// Projects the document through SelectorDocinfo and then adds the current enterprise's
        /// inveperio. The id must exist: for an unknown id qm is null and the assignment below
        /// throws NullReferenceException. Single throws if the current enterprise row is not found.
        /// </summary>
        public Entities.Results.Document.DocumentInfoResult GetInfoDoc(int documentoID)
        {
            var qm = (from d in DC.documento
                      where d.id == documentoID
                      select d).Select(SelectorDocinfo).FirstOrDefault();

            var empr = (from emp in DC.empresa
                        where emp.id == DC.CurrentTransactionEnterpriseID
                        select emp).Select(emp => new { emp.inveperio, emp.id }).Single();

            qm.empresaInveperio = empr.inveperio;
            return qm;
        }

        /// <summary>
        /// Loads one document with its tipodoc and empresa, plus its itarts lines with each line's
        /// articulo, articulobase, grupoctas and bodega, using the IncludeOptimized calls of
        /// Z.EntityFramework.Plus. reloadData first detaches the document and its itarts, itcontab,
        /// itdc and iai children from DC, so the returned graph reflects database values rather
        /// than tracked edits. Returns null when no document has that id.
        /// </summary>
        public async Task<Entities.documento> GetDocumentItartEntityForProcess(int documentID, bool reloadData = false)
        {
            if (reloadData)
            {
                DC.DetachDocumento(documentID, detachitarts: true, detachItcontab: true, detachItdc: true, detachIai: true);
            }

            return await DC.documento
            .IncludeOptimized(t => t.tipodoc)
            .IncludeOptimized(t => t.empresa)
            .IncludeOptimizedByPath("itarts.articulo")
            .IncludeOptimizedByPath("itarts.articulo.articulobase")
            .IncludeOptimizedByPath("itarts.articulo.grupoctas")
            .IncludeOptimizedByPath("itarts.bodega")
            .Where(d => d.id == documentID).SingleOrDefaultAsync();


        }

        /// <summary>
        /// Loads the same graph as GetDocumentItartEntityForProcess, using standard Include for
        /// tipodoc and empresa, and wraps the document (possibly null) in a
        /// DocumentEntityWithResult built in a continuation on the default scheduler.
        /// </summary>
        public async Task<Entities.Results.Document.DocumentEntityWithResult> GetDocumentItartEntityWithResults(int documentID, bool reloadData = false)
        {

            if (reloadData)
            {
                DC.DetachDocumento(documentID, detachitarts: true, detachItcontab: true, detachItdc: true, detachIai: true);
            }

            var rdocres = await DC.documento
            .Include(t => t.tipodoc)
            .Include(t => t.empresa)
            .IncludeOptimized(p => p.itarts.Select(p1 => p1.articulo))
            .IncludeOptimized(p => p.itarts.Select(p1 => p1.articulo.articulobase))
            .IncludeOptimized(p => p.itarts.Select(p1 => p1.articulo.grupoctas))
            .IncludeOptimized(p => p.itarts.Select(p1 => p1.bodega))
            .Where(d => d.id == documentID).SingleOrDefaultAsync()
            .ContinueWith(i => new ERP.Entities.Results.Document.DocumentEntityWithResult(i.Result), TaskScheduler.Default);

            // After the await, rdocres is already the DocumentEntityWithResult wrapper. What is
            // returned is that wrapper's own Result member, not a task result.
            return rdocres.Result;


        }

        /// <summary>
        /// Counts documents per pair of tipo and year of fecha. Within each group, estadoproceso 0
        /// goes to pendientesProcesar, 1 to procesando, 2 to procesados and above 2 to
        /// procesadosErrores; the group also gets its total and the smallest type name. fecha is
        /// set to January 1 of the group's year. TipoAuditoria chooses the document set, and the
        /// list argument that case reads must not be null. Any other enum value leaves the list
        /// empty.
        /// </summary>
        public async Task<List<Entities.Results.DocumentoProcesoResult>> GetDocumentsProcessResults(Constants.TipoFiltroAuditoriaDocumento TipoAuditoria,
            List<int> documentIds = null, List<Entities.Results.DocumentoContabInventarioDifResult> documentInvAccDifList = null)
        {
            List<Entities.Results.DocumentoProcesoResult> result = new List<Entities.Results.DocumentoProcesoResult>();

            switch (TipoAuditoria)
            {
                case Constants.TipoFiltroAuditoriaDocumento.YearMonthGroups:
                    result = await DC.documento
                   .Include(p => p.tipodoc)
                   .Where(doc =>
                       !((doc.tipodoc.notaentregaVenta && doc.estadoproceso <= 1) ||
                       doc.anulado && (doc.estadoproceso == 0 || doc.estadoproceso == 1 || doc.estadoproceso == 2)))

                   .GroupBy(doc => new { doc.tipo, doc.fecha.Year })
                   .Select(gd => new Entities.Results.DocumentoProcesoResult()
                   {
                       tipo = gd.Key.tipo,
                       fecha = new DateTime(gd.Key.Year, 1, 1, 0, 0, 0),
                       procesadosErrores = gd.Where(d => d.estadoproceso > 2).Count(),
                       procesados = gd.Where(d => d.estadoproceso == 2).Count(),
                       procesando = gd.Where(d => d.estadoproceso == 1).Count(),
                       pendientesProcesar = gd.Where(d => d.estadoproceso == 0).Count(),
                       cantidad = gd.Count(),
                       tipodocnombre = gd.Min(d => d.tipodoc.nombre)
                   }).ToListAsync().ContinueWith(r => r.Result, TaskScheduler.Default);
                    break;
                // Covers only the documents whose id is in documentIds, with no exclusion by
                // voided flag or note type.
                case Constants.TipoFiltroAuditoriaDocumento.DocumentIds:
                    result = await DC.documento
                    .Include(p => p.tipodoc)
                    .Where(doc => documentIds.Contains(doc.id))

                    .GroupBy(doc => new { doc.tipo, doc.fecha.Year })
                    .Select(gd => new Entities.Results.DocumentoProcesoResult()
                    {
                        tipo = gd.Key.tipo,
                        fecha = new DateTime(gd.Key.Year, 1, 1, 0, 0, 0),
                        procesadosErrores = gd.Where(d => d.estadoproceso > 2).Count(),
                        procesados = gd.Where(d => d.estadoproceso == 2).Count(),
                        procesando = gd.Where(d => d.estadoproceso == 1).Count(),
                        pendientesProcesar = gd.Where(d => d.estadoproceso == 0).Count(),
                        cantidad = gd.Count(),
                        tipodocnombre = gd.Min(d => d.tipodoc.nombre)
                    }).ToListAsync().ContinueWith(r => r.Result, TaskScheduler.Default);
                    break;
                // Covers only the documents whose id is a documentoID in documentInvAccDifList,
                // grouped and counted the same way.
                case Constants.TipoFiltroAuditoriaDocumento.DocumentInvAccDifList:
                    result = await DC.documento
                       .Include(p => p.tipodoc)
                       .Where(doc => documentInvAccDifList.Select(p => p.documentoID).Contains(doc.id))
                       .GroupBy(doc => new { doc.tipo, doc.fecha.Year })
                       .Select(gd => new Entities.Results.DocumentoProcesoResult()
                       {
                           tipo = gd.Key.tipo,
                           fecha = new DateTime(gd.Key.Year, 1, 1, 0, 0, 0),
                           procesadosErrores = gd.Where(d => d.estadoproceso > 2).Count(),
                           procesados = gd.Where(d => d.estadoproceso == 2).Count(),
                           procesando = gd.Where(d => d.estadoproceso == 1).Count(),
                           pendientesProcesar = gd.Where(d => d.estadoproceso == 0).Count(),
                           cantidad = gd.Count(),
                           tipodocnombre = gd.Min(d => d.tipodoc.nombre)
                       }).ToListAsync().ContinueWith(r => r.Result, TaskScheduler.Default);
                    break;
            }

            return result;
        }
    }
}
