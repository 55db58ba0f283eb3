/*
 * Adds by-id loading of articulobase with its relations, in async and sync forms, keyed by a long.
 */
using Fennetix.Common.Data.Core.Repositories;
using ERP.Entities;
using ERP.Entities.Results;
using System.Threading.Tasks;

namespace ERP.DAL.Repositories
{
    public interface IArticulobaseRepository : IRepository<articulobase>
    {
        Task<articulobase> GetWithRelationsByIdAsync(long id);
        articulobase GetWithRelationsById(long id);
    }
}
