/*
 * Extends the tercero repository with receivables queries: a vendor price factor for sales, a
 * receivables total and its detail lines under the same filters, a text search returning DTOs, and
 * a summary of credit information.
 */
using Binapps.Common.Data.Core.Repositories;
using ERP.Entities;
using ERP.Entities.DTO;
using ERP.Entities.Results;
using ERP.Entities.Results.AccountsReceivable;


using System.Collections.Generic;


using System.Threading.Tasks;

namespace ERP.DAL.Repositories
{
    /// <summary>
    /// Lógica del repositorio del tercero.
    /// </summary>
    public interface ITerceroRepository : IRepository<tercero>
    {
        decimal GetFactorPrecioPorcenVendedorParaVenta(string vendedorID);

        /// <summary>
        /// The total and the detail lines take the same filter arguments, so a total and its lines
        /// can be requested alike.
        /// </summary>
        decimal GetTotalCartera(string clienteid,string TipExcluye,string NumExcluye, int areadatosID, string clasedoc);

        /// <summary>
        /// Setting the flag restricts the lines to credit notes; it defaults to false.
        /// </summary>
        List<SaldosCXCPTer_Result> GetCarteraCliente(string clienteid, string TipExcluye, string NumExcluye, int areadatosID, string clasedoc, bool onlyCreditNotes = false);

        Task<List<terceroDTO>> SimpleSearchAsync(string searchText);

        /// <summary>
        /// Every filter after the two credit amounts is optional and defaults to null.
        /// </summary>
        CarteraInfoResult GetCarteraInfo(string terceroID, decimal CreditFactActual, decimal ValorCreditoGuardado,string TipExcluye = null, string NumExcluye = null, int? areadatosID = null, string clasedoc = null, int? moraMayorA = null);
    }
}
