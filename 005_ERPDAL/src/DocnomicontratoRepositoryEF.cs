/*
 * Looks up docnomicontrato rows; GetDocnomicontratos returns every row whose documentID equals the
 * given id, as an unordered list that is empty when none match.
 */
using System.Collections.Generic;
using System.Linq;
using ERP.DAL.Repositories;
using Entities = ERP.Entities;

namespace ERP.DAL
{
    public class DocnomicontratoRepositoryEF : RepositoryEF<Entities.docnomicontrato>
    {
        public DocnomicontratoRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        public List<Entities.docnomicontrato> GetDocnomicontratos(int docID)
        {
            return DC.docnomicontrato.Where(r => r.documentID == docID).ToList();
        }
    }
}
