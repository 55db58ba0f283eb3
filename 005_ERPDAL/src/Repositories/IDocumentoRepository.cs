/*
 * Declares the documento data-access contract beyond the generic IRepository<documento>: loading a
 * document with chosen related collections, deleting one or all documents with their details, and
 * listing DocumentoInfo_Result rows.
 */
using Fennetix.Common.Data.Core.Repositories;
using Microsoft.EntityFrameworkCore;
using ERP.Constants;
using ERP.DAL.Core;
using ERP.Entities;
using ERP.Entities.ERPCompany;
using ERP.Entities.ERPDefault;
using ERP.Entities.Results;
using Microsoft.Extensions.Configuration;
using System.Collections.Generic;
using System.Linq.Expressions;
using System.Threading.Tasks;

namespace ERP.DAL.Repositories
{
    public interface IDocumentoRepository : IRepository<documento>
    {
        /// <summary>
        /// Every include flag defaults to false and reloadData defaults to true. The async twin
        /// names some flags differently, such as includeItfpagos and includeCheques, so named
        /// arguments must match the overload used.
        /// </summary>
        documento GetWithDetails(int id, bool includeItarts = false, bool includeArts = false, bool includeItfpago = false, bool includeFpagos = false, bool includeCheque = false, bool includeItcontab = false, bool includeItContabsAuto = false, bool includeItinvents = false, bool includeFlujodocs = false, bool includeItemsCambio = false, bool reloadData = true, bool includeArtsWithoutPreciosAndPresentaciones = false, bool includeItEstadofes = false, bool includeItartimptos = false);
        Task<documento> GetWithDetailsAsync(int id, bool includeItarts = false, bool includeArts = false, bool includeItfpagos = false, bool includeFpagos = false, bool includeCheques = false, bool includeItcontabs = false, bool includeItContabsAuto = false, bool includeItinvents = false, bool includeFlujodocs = false, bool includeItemsCambio = false, bool reloadData = true, bool includeArtsWithoutPreciosAndPresentaciones = false, bool includeItEstadofes = false, bool includeItartimpos = false);
        Task<int> DeleteWithDetailsAsync(int id);
        Task<int> DeleteAllWithDetailsAsync();
        /// <summary>
        /// Both filters are optional and default to null.
        /// </summary>
        List<DocumentoInfo_Result> GetListResult(int? documentoID = null, string estadolocal = null);
    }
}
