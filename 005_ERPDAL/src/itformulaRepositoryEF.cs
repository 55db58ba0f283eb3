/*
 * Repository over itformula records that returns each one paired with its formula, plus a flag
 * saying whether that formula has any conceptonominas.
 */
using ERP.DAL.Repositories;
using ERP.Entities;
using ERP.Entities.DTO.Payroll;
using System;
using System.Collections.Generic;
using System.Linq;

namespace ERP.DAL
{
    public class ItFormulaRepositoryEF: RepositoryEF<itformula>
    {
        public ItFormulaRepositoryEF(UnitOfWorkEF uow) : base(uow)
        {
        }

        public List<ItFormulaDTO> GetItformulasDTO() {
            // An inner join, so an itformula whose formulaID matches no formula is left out of the
            // list; the flag is false when conceptonominas is null or empty.
            return (from itfor in DC.itformula
                    join form in DC.formula on itfor.formulaID equals form.id
                    select new ItFormulaDTO { formula = form, itformula = itfor, formutieneconcepto = (form.conceptonominas != null && form.conceptonominas.Count() > 0) ? true : false }).ToList();
        }
    }
}
