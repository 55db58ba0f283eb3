/*
 * Wraps the given ERPContext in a new UnitOfWorkEF on every call.
 */
using ERP.DAL.Core;

namespace ERP.DAL.Repositories
{
    public class UnitOfWorkEFFactory
    {
        public static UnitOfWorkEF Create(ERPContext DC)
        {
            return new UnitOfWorkEF(DC);
        }
    }
}
