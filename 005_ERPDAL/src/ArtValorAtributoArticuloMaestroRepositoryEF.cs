using ERP.Entities;
using ERP.Entities.Results.Article;
using ERP.DAL.Repositories;
using System.Linq;
using System.Collections.Generic;
using ERP.Constants;
using ERP.DAL.Core;
using Microsoft.EntityFrameworkCore;

namespace ERP.DAL
{
    public class ArtValorAtributoArticuloMaestroRepositoryEF : RepositoryEF<artvaloratributoarticulomaestro>
    {

        public ArtValorAtributoArticuloMaestroRepositoryEF(UnitOfWorkEF uow) : base(uow) { }

        public List<ArtValorAtributoArticuloMaestroResult> GetvaloratributoArticuloMaestroResults1(int articulobasemaestroID)
        {
            var query = DC.artvaloratributoarticulomaestro
                            .Include(t => t.artvalor.artvalortexto)
                            .Where(t => t.articulobasemaestroID == articulobasemaestroID)
                            .Select(q => q)
                            .ToList()
                            .Select(r =>
                            {
                                var res = new ArtValorAtributoArticuloMaestroResult(r);
                                return res;
                            })
                            .ToList();
            return query;
        }
    }
}
