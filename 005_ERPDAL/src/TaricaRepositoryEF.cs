/*
 * Repository for tarica rows with one check: whether a row's tiporetencion equals the given
 * retention type.
 */
using ERP.Constants;
using ERP.DAL.Repositories;
using ERP.Entities;

namespace ERP.DAL
{
    public class TaricaRepositoryEF : RepositoryEF<tarica>
    {
        public TaricaRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        public bool EsClaseImpuesto(tarica taric,  TipoImpuesto _TipoImpuesto)
        {
            if (taric.tiporetencion == (int)_TipoImpuesto) { return true; }
            return false;
        }
    }
}
