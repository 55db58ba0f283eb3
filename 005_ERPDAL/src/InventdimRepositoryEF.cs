using ERP.Entities;
using ERP.DAL.Repositories;
using ERP.Entities.Results;
using Z.EntityFramework.Plus;
using Microsoft.Data.SqlClient;
using Microsoft.EntityFrameworkCore;
using ERP.Integration.Dtos;

namespace ERP.DAL
{
    public partial class InventdimRepositoryEF : RepositoryEF<inventdim>, IInventdimRepository
    {
        public InventdimRepositoryEF(UnitOfWorkEF uow)
            : base(uow)
        {

        }
    }
}
