/*
 * Reads documento data for search screens and reports. SearchDocumentResults binds each filter as
 * a typed SqlParameter. It adds a fixed SQL fragment only for the filters supplied, then runs the
 * text through FromSqlRaw into ExamDoc_Result rows. The other queries use LINQ on the shared
 * context DC. They return item lines joined to barcodes, the documents of a payroll period, and
 * one document with its ittrans lines, fixed assets and accounts loaded eagerly. A nested comparer
 * gives DetalleDocumentoPeriocidad value equality, so those rows can be used in a HashSet or with
 * Distinct.
 */
using ERP.DAL.Core;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results;
using AutoMapper;
using Microsoft.EntityFrameworkCore;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using System.Data;
using System.Data.Common;
using Z.EntityFramework.Plus;
using ERP.Entities.Results.Integration;
using ERP.Entities.Results.Integration.Vision;
using ERP.Entities.Results.Document;
using Fennetix.Common.Data.Core.Repositories;
using Microsoft.Data.SqlClient;

namespace ERP.DAL
{
    /// <summary>
    /// Clase que permite realizar las operaciones con la entidad documento.
    /// </summary>
    public partial class DocumentRepositoryEF : RepositoryEF<ERP.Entities.documento>, IDocumentoRepository
    {
        /// <summary>
        /// Each argument becomes one parameter and, for most filters, one optional WHERE fragment.
        /// A null string or a null nullable value drops that fragment, so null means "do not
        /// filter". The date range and the empresaID filter are always in the text, so fdesde and
        /// fhasta must be given: a null date binds SQL NULL, and BETWEEN against NULL matches no
        /// row. clasedoc, terceroID, areadatosID and empresaID take comma-separated lists; for
        /// example, empresaID "01,02" keeps documents of either company.
        /// </summary>
        public async Task<List<ExamDoc_Result>> SearchDocumentResults(DateTime? fdesde, DateTime? fhasta, string tipo, string numero,
                                    string terceroID, string numexterno, bool? docSinImputar, int? numimpre, string usuarioactual,
                                    string clasedoc, bool? revisado, string areadatosID, string empresaID, string numhasta)
        {
            // A SqlParameter whose Value is null is treated as not supplied. Each null argument is
            // therefore replaced by DBNull.Value right after the parameter is created, which sends
            // an explicit SQL NULL. The same pattern repeats for every parameter below.
            DbParameter parfecha1 = new SqlParameter { ParameterName = "@fdesde", SqlDbType = SqlDbType.Date, Direction = ParameterDirection.Input, Value = (fdesde == null ? null : fdesde) };
            if (fdesde == null) parfecha1.Value = DBNull.Value;

            DbParameter parfecha2 = new SqlParameter { ParameterName = "@fhasta", SqlDbType = SqlDbType.Date, Direction = ParameterDirection.Input, Value = (fhasta == null ? null : fhasta) };
            if (fhasta == null) parfecha2.Value = DBNull.Value;

            // Size -1 declares nvarchar(max), so long comma-separated values are passed whole.
            DbParameter partipo = new SqlParameter { ParameterName = "@tipo", SqlDbType = SqlDbType.NVarChar, Direction = ParameterDirection.Input, Value = tipo, Size = -1 };
            if (partipo.Value == null) partipo.Value = DBNull.Value;

            DbParameter parnumero = new SqlParameter { ParameterName = "@numero", SqlDbType = SqlDbType.NVarChar, Direction = ParameterDirection.Input, Value = numero, Size = -1 };
            if (parnumero.Value == null) parnumero.Value = DBNull.Value;

            // terceroID is matched against terceroID1, vendedorID and cobradorID. A third party is
            // found whether it acts as client, seller or collector on the document.
            DbParameter partercero = new SqlParameter { ParameterName = "@terceroID", SqlDbType = SqlDbType.NVarChar, Direction = ParameterDirection.Input, Value = terceroID, Size = -1 };
            if (partercero.Value == null) partercero.Value = DBNull.Value;

            DbParameter parnumexterno = new SqlParameter { ParameterName = "@numexterno", SqlDbType = SqlDbType.NVarChar, Direction = ParameterDirection.Input, Value = numexterno, Size = -1 };
            if (parnumexterno.Value == null) parnumexterno.Value = DBNull.Value;

            // The SQL inverts this bit: docSinImputar = true selects documents with imputado = 0,
            // and false selects imputado = 1.
            DbParameter pardocSinImputar = new SqlParameter { ParameterName = "@docSinImputar", SqlDbType = SqlDbType.Bit, Direction = ParameterDirection.Input, Value = (docSinImputar == null ? null : docSinImputar) };
            if (docSinImputar == null) pardocSinImputar.Value = DBNull.Value;

            DbParameter parnumimpre = new SqlParameter { ParameterName = "@numimpre", SqlDbType = SqlDbType.Int, Direction = ParameterDirection.Input, Value = (numimpre == null ? null : numimpre), Precision = 10, Scale = 0 };
            if (numimpre == null) parnumimpre.Value = DBNull.Value;

            // usuarioactual is checked against the comma-separated user lists stored on tipodoc. A
            // null value removes the permission clause entirely.
            DbParameter parusuario = new SqlParameter { ParameterName = "@usuarioactual", SqlDbType = SqlDbType.NVarChar, Direction = ParameterDirection.Input, Value = usuarioactual, Size = -1 };
            if (parusuario.Value == null) parusuario.Value = DBNull.Value;

            DbParameter parclasedoc = new SqlParameter { ParameterName = "@clasedoc", SqlDbType = SqlDbType.NVarChar, Direction = ParameterDirection.Input, Value = clasedoc, Size = -1 };
            if (parclasedoc.Value == null) parclasedoc.Value = DBNull.Value;

            DbParameter parrevisado = new SqlParameter { ParameterName = "@revisado", SqlDbType = SqlDbType.Bit, Direction = ParameterDirection.Input, Value = (revisado == null ? null : revisado) };
            if (revisado == null) parrevisado.Value = DBNull.Value;

            // areadatosID matches either the document's own area or the area of its destination
            // warehouse bodega2ID.
            DbParameter pararedatosID = new SqlParameter { ParameterName = "@areadatosID", SqlDbType = SqlDbType.NVarChar, Direction = ParameterDirection.Input, Value = areadatosID, Size = -1 };
            if (pararedatosID.Value == null) pararedatosID.Value = DBNull.Value;

            DbParameter parempresaID = new SqlParameter { ParameterName = "@empresaID", SqlDbType = SqlDbType.NVarChar, Direction = ParameterDirection.Input, Value = empresaID, Size = -1 };
            if (parempresaID.Value == null) parempresaID.Value = DBNull.Value;

            // Unlike the other strings, this one is capped at 10 characters, the width numero is
            // cast to in the select list. SqlParameter truncates longer input values to Size.
            DbParameter parnumhasta = new SqlParameter { ParameterName = "@numhasta", SqlDbType = SqlDbType.NVarChar, Direction = ParameterDirection.Input, Value = numhasta, Size = 10 };
            if (parnumhasta.Value == null) parnumhasta.Value = DBNull.Value;

            // Interpolation only chooses among fixed SQL fragments; each user value reaches the
            // server as a parameter. Results are capped at 20000 rows, newest fecha first.
            // tipoafecta shows tipo-numero of the first document whose docrela1ID points here, and
            // NomEstado resolves estado through enumeracion. When both numero and numhasta are
            // set, the range uses BETWEEN on text, so values compare character by character: '100'
            // falls between '09' and '20'. With usuarioactual set, members of db_owner or
            // Administrador see every row. Other users see only document types whose usucrea,
            // usumodi or usuimpre list is empty or contains them.
            string SqlCommand = $@" 
                SELECT TOP 20000 cast(d2.fecha as date) fecha
			        ,d2.logfecreo
			        ,d2.logusucreo logusucreo
			        ,cast(d2.anulado as bit) anulado
			        ,cast(d2.tipo as nvarchar(4)) as tipo
			        ,cast(d2.numero as nvarchar(10)) numero
			        ,cast(td.clasedoc as nvarchar(2)) clasedoc
			        ,cast(td.nombre as nvarchar(50)) as nomtipodoc
			        ,ter.id as terceroID
			        ,case when dcb.descripcion is null then
				        ter.nombrecompleto
			         else
				        dcb.descripcion 	
			         end as nombrecompleto
			        ,vend.id as vendedorID
			        ,vend.id+' - '+ vend.nombrecompleto as nomvendedor
			        ,cobrador.id as cobradorID
			        ,cobrador.id+' - '+cobrador.nombrecompleto as nomcobrador
			        ,cast(d2.vrtotal as numeric(15,2)) vrtotal
			        -- case when d2.observac is not null then d2.observac else (select top 1 detalle from itcontab where itcontab.documentID=d2.id and itcontab.detalle is not null) end as [Detalle del documento],
			        ,d2.observac  as DetalleDelDocumento
			        ,d2.logpcname
			        ,cast((select top 1 tipo+'-'+numero from documento where docrela1ID=d2.id) as nvarchar(15))  as tipoafecta
			        ,cast('' as nvarchar(10)) as numafecta
			        ,d2.revisado
			        ,cast(d2.numimpre as int) numimpre
			        ,d2.numexterno
			        ,d2.bodegaID
			        ,d2.bodega2ID
			        ,d2.vriva
			        ,d2.vrretef
			        ,d2.vrretei
			        ,d2.vrreteic
			        ,d2.vrfletes
			        ,d2.vripocon
			        ,d2.vrsubtotal
			        ,d2.vrexcento
			        ,d2.vrgravado
			        ,d2.vrdto
			        ,d2.costeado
			        ,d2.vrretecree	
			        ,d2.areadatosID
			        ,d2.empresaID
			        ,d2.tasacambioID
			        ,d2.tasacambiof
			        ,d2.vrtotalextranjero
			        ,d2.monedaext
			        ,d2.id
			        ,dpto.nombre+' - '+ciudad.nombre as nomciudadtercero
			        ,d2.ccostoID
			        ,ccosto.nombre as NombreCcosto,
			        (SELECT TOP 1 enumeracion.descripcion FROM enumeracion WHERE idenum=d2.estado AND tipoenum='EstadoDocumento') as NomEstado
		        FROM  dbo.documento d2 
			         INNER JOIN tipodoc td ON td.codigo = d2.tipo 
			         LEFT JOIN tercero ter	ON ter.id = d2.terceroID1
			         LEFT JOIN tercero vend 	ON vend.id = d2.vendedorID
			         LEFT JOIN tercero cobrador ON cobrador.id = d2.cobradorID
			         LEFT JOIN vwDimClaseDocumento cd on cd.clasedocID=td.clasedoc
			         LEFT JOIN dbo.bodega boddest on boddest.codigo=d2.bodega2ID
			         left join dbo.direccionpostal dp on dp.id=d2.direccionpostalcobroID
			         left join dbo.ciudad cdp on cdp.codigo=dp.ciudadID
			         left join dircontactbase dcb on dcb.id=dp.dircontactbaseID
			         LEFT JOIN dbo.ciudad ON ter.ciudadID = ciudad.codigo
			         LEFT JOIN dbo.dpto ON ciudad.dptoID = dpto.codigo
			         LEFT JOIN dbo.ccosto ON d2.ccostoID=ccosto.codigo
		        WHERE  (d2.fecha between @fdesde and @fhasta)
			        {(clasedoc != null ? " AND td.clasedoc IN(SELECT pvalor FROM dbo.fnSplitTable(@clasedoc,',')) " : "")} 
                    {(tipo != null ? " AND d2.tipo=@tipo " : "")}
			        {(numero != null && numhasta != null ? " AND d2.numero BETWEEN @numero AND @numhasta " : numero != null ? " AND d2.numero=@numero " : "")}
                    {(terceroID != null ? @" AND (d2.terceroID1 IN(SELECT pvalor FROM dbo.fnSplitTable(@terceroID,',')) 
                                                    OR d2.vendedorID IN(SELECT pvalor FROM dbo.fnSplitTable(@terceroID,',')) 
                                                    OR d2.cobradorID IN(SELECT pvalor FROM dbo.fnSplitTable(@terceroID,','))  
                                                  ) " : "")}

                     {(numexterno != null ? " AND (d2.numexterno = @numexterno) " : "")}
                     {(docSinImputar.HasValue ? " AND (d2.imputado = CASE WHEN @docSinImputar = 1 THEN 0 ELSE 1 END) " : "")}
                     {(revisado.HasValue ? " AND (d2.revisado = @revisado) " : "")}
                     {(areadatosID != null ? @" AND ( d2.areadatosID in(select pvalor from dbo.fnSplitTable(@areadatosID,',')) 
                                                      OR  boddest.areadatosID in(select pvalor from dbo.fnSplitTable(@areadatosID,','))   
                                                    ) " : "")}
                    AND (d2.empresaID in(select pvalor from dbo.fnSplitTable(@empresaID,',')) )
                     {(usuarioactual != null ? @" AND ( (IS_MEMBER('db_owner')=1 OR IS_MEMBER('Administrador')=1) OR
                                                         (
                                                            (td.usucrea IS NULL OR @usuarioactual IN(SELECT pvalor From dbo.fnSplitTable(td.usucrea,',')))
                                                             OR (td.usumodi IS NULL OR @usuarioactual IN(SELECT pvalor From dbo.fnSplitTable(td.usumodi,',')))
                                                             OR (td.usuimpre IS NULL OR @usuarioactual IN(SELECT pvalor From dbo.fnSplitTable(td.usuimpre,',')))
                                                         )
                                                       ) " : "")}
			        ORDER BY d2.fecha DESC ";
            // Parameters are matched to the SQL text by name, so their order here does not matter.
            // ExamDoc_Result must be mapped in the context for Set<ExamDoc_Result>() to work, and
            // columns bind to its properties by name.
            return await DC.Set<ExamDoc_Result>().FromSqlRaw(SqlCommand, parfecha1, parfecha2, partipo, parnumero, partercero, parnumexterno,
                                        pardocSinImputar, parnumimpre, parusuario, parclasedoc, parrevisado, pararedatosID, parempresaID, parnumhasta
                                    ).ToListAsync();
        }

        /// <summary>
        /// The tipodoc argument is compared with the document type's clasedoc, not with the tipo
        /// code. Both date bounds are inclusive.
        /// </summary>
        public List<VisionPedidoResult> GetItartVisionPedidoResult(string tipodoc, DateTime Fecha1, DateTime Fecha2)
        {
            // This is a left join of each itart to every codbar row of its article. An item with
            // two barcodes yields two result rows, and an item with none yields one row with
            // codbar null.
            var documento = DC.itart.SelectMany(it => DC.codbar.Where(x => x.articuloID == it.articuloID).DefaultIfEmpty(), (it, codbarras) => new { it = it, codbarras = codbarras })
                    .Where(row => row.it.documento.tipodoc.clasedoc == tipodoc && row.it.documento.fecha >= Fecha1 && row.it.documento.fecha <= Fecha2)
                    .Select(row => new VisionPedidoResult
                    {
                        bodegaID = row.it.documento.bodegaID,
                        articuloID = row.it.articuloID,
                        cantidadpres = row.it.cantidadpres,
                        clienteID = row.it.documento.terceroID1,
                        codbar = row.codbarras != null ? row.codbarras.codbarra : null,
                        codigo = row.it.articulo.codigo,
                        detalle = row.it.articulo.detalle,
                        fecha = row.it.documento.fecha,
                        listprecioID = row.it.listprecioID,
                        nombrepres = row.it.articulo.nombrepres,
                        piva = row.it.piva,
                        tiponum = row.it.documento.tipo + row.it.documento.numero,
                        vendedorID = row.it.documento.vendedorID,
                        vriva = row.it.vriva,
                        vrtotal = row.it.vrtotal,
                        vrunit = row.it.vrunit,
                        tarivaID = row.it.tarivaID,
                        vrprecio = row.it.vrprecio,
                        tipo = row.it.documento.tipo,
                        numero = row.it.documento.numero
                    }).ToList();
            return documento.ToList();
        }

        /// <summary>
        /// Returns every document of the given payroll period; a null areadatosID skips the area
        /// filter. Each result carries the full documento entity besides the copied columns, and
        /// nombrecompleto comes from the document's tercero navigation.
        /// </summary>
        public List<DocumentVerifierResult> GetDocumentosPorPeriodoNomi(int periodonomiID, int? areadatosID = null)
        {
            return DC.documento
                    .Where(doc => areadatosID == null || doc.areadatosID == areadatosID)
                    .Where(q => q.periodonomiID == periodonomiID)
                    .Select(q => new DocumentVerifierResult { documento = q, tipo = q.tipo, clasedoc = q.tipodoc.clasedoc, id = q.id, numero = q.numero, fecha = q.fecha, vrtotal = q.vrtotal, anulado = q.anulado, periodonomiID = q.periodonomiID, terceroID = q.terceroID1, observac = q.observac, nombrecompleto = q.tercero.nombrecompleto}).ToList();
        }

        /// <summary>
        /// Consulta que retorna un documento de la Base de Datos por su clave primaria, con sus movimientos, activos fijos y cuentas relacionadas.
        /// </summary>
        /// <param name="documentoID">identificador de la tabla documento en Base de Datos</param>
        /// <returns>Objeto documento</returns>
        public Task<documento> GetAtfDocumentoConDetalles(int documentoID)
        {
            // SingleAsync throws InvalidOperationException when no document has this id. ittrans
            // is included three times because each ThenInclude chain starts from its own Include:
            // one loads ittranactivo with its atfactivo, and the others load cuenta and
            // cuentacontrap.
            return DC.documento.Include(t => t.ittrans)
                .ThenInclude(t2 => t2.ittranactivo.atfactivo)
                .Include(t => t.ittrans).ThenInclude(t2 => t2.cuenta)
                .Include(t => t.ittrans).ThenInclude(t2 => t2.cuentacontrap)
                .Where(d => d.id == documentoID)
                .SingleAsync();
        }

        public partial class DetalleDocumentoPeriocidadComparer : IEqualityComparer<DetalleDocumentoPeriocidad>
        {
            public bool Equals(DetalleDocumentoPeriocidad x, DetalleDocumentoPeriocidad y)
            {
                // A null on either side makes the comparison return false.
                if (x == null || y == null)
                {
                    return false;
                }
                // Two rows are equal only when all eleven listed fields match.
                return x.DocumentID == y.DocumentID &&
                       x.PeriodonomiDocID == y.PeriodonomiDocID &&
                       x.PeriocidadDocumentoID == y.PeriocidadDocumentoID &&
                       x.NompernDocumento == y.NompernDocumento &&
                       x.FechainiPeriodoNomiDoc == y.FechainiPeriodoNomiDoc &&
                       x.FechafinPeriodoNomiDoc == y.FechafinPeriodoNomiDoc &&
                       x.PeriocidadContratoID == y.PeriocidadContratoID &&
                       x.NompernContrato == y.NompernContrato &&
                       x.FechaDoc == y.FechaDoc &&
                       x.Tipo == y.Tipo &&
                       x.Numero == y.Numero;
            }

            /// <summary>
            /// The hash uses only five of the eleven compared fields. That stays consistent with
            /// Equals, because equal rows also share those five. Rows that differ only in dates or
            /// nompern values land in the same bucket and are then separated by Equals.
            /// </summary>
            public int GetHashCode(DetalleDocumentoPeriocidad obj) => HashCode.Combine(obj.DocumentID, obj.PeriodonomiDocID, obj.PeriocidadDocumentoID, obj.Tipo, obj.Numero);
        }     
    }
}
