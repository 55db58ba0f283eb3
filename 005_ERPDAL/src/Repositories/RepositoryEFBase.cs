/*
 * Empty abstract base class of RepositoryEF, holding no state or behavior.
 */
namespace ERP.DAL.Repositories
{
    public abstract class RepositoryEFBase
    {
        protected RepositoryEFBase()
        {
        }
    }
}
