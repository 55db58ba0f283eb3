/*
 * Repository for atfctasperfilcontab rows that adds nothing to the inherited RepositoryEF
 * operations and works on the caller's unit of work.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.FixedAssets;
using ERP.Entities.DTO;
using System.Linq.Expressions;
using ERP.DAL.Core;
using Binapps.Common.Core;
using ERP.Constants;
using ERP.Entities.General;

namespace ERP.DAL
{
    public class AtfCtasPerfilContabRepositoryEF : RepositoryEF<atfctasperfilcontab>
    {
        public AtfCtasPerfilContabRepositoryEF(UnitOfWorkEF UoW) : base(UoW) { }


    }
}
