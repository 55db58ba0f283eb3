/*
 * An empty catalog class with no members or behavior.
 */
namespace ERP.Model.Catalog
{
    public class OptionTitle
    {
    }
}
