/*
 * Returns the expression of a formula that is valid on a given date, chosen from its dated items,
 * and can first refresh those items from the database.
 */
using System;
using System.Linq;
using ERP.Entities;
using Microsoft.EntityFrameworkCore;

namespace ERP.DAL
{
    public class FormulaRepositoryEF : ERP.DAL.Repositories.RepositoryEF<ERP.Entities.formula>
    {

        public FormulaRepositoryEF(ERP.DAL.Repositories.UnitOfWorkEF uow)
             : base(uow)
        {
        }

        public string ObtenerExpresionValida(formula formula, DateTime fechaExpresion, bool actualiza = false)
        {
            // With actualiza set on a formula that is already stored, the remaining items are
            // reloaded from the database; items that are Added or Modified keep their pending
            // edits.
            if (actualiza && DC.Entry(formula).State != EntityState.Added)
            {
                foreach (itformula it in formula.itformulas)
                {
                    if (DC.Entry(it).State != EntityState.Added && DC.Entry(it).State != EntityState.Modified)
                        DC.Entry(it).Reload();
                }
            }
            // Both range ends are inclusive, and when ranges overlap the latest start wins: items
            // starting 1 January and 1 June that both cover 15 July give the 1 June expression.
            // The result is null when no item covers the date.
            return formula.itformulas
                .Where(it => it.fechainicio <= fechaExpresion && it.fechafin >= fechaExpresion)
                .OrderByDescending(it => it.fechainicio)
                .Select(it => it.expresion).FirstOrDefault();
        }
    }
}
