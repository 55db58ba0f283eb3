/*
 * Reads parammedios rows of one tipo per method: "naturaleza" rows as id and valor, "columna" rows
 * adding the friendly name and format id.
 */
using ERP.DAL.Core;
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.Results.Accounting;

namespace ERP.DAL;

public class ParamMediosRepositoryEF : RepositoryEF<parammedios>
{
    public ParamMediosRepositoryEF(UnitOfWorkEF UoW) : base(UoW)
    {
    }

    public List<ParamMediosNatResult> GetColumnasNaturaleza() 
    {
        // No OrderBy is applied, so this query does not fix the order of the returned rows.
        return DC.parammedios.Where(p => p.tipo == "naturaleza").Select(p => new ParamMediosNatResult
        { 
            id = p.id,
            valor = p.valor
        }
        ).ToList();
    }

    public List<ParamMediosColResult> GetColumnasColumna()
    {
        return DC.parammedios.Where(p => p.tipo == "columna").Select(p => new ParamMediosColResult
        {
            id = p.id,
            valor = p.valor,
            nombreamigable = p.nombreamigable,
            formatoID = p.formatoID
        }
        ).ToList();
    }

}
