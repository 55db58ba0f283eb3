/*
 * Declares three rule 2 values, numbered implicitly from 0 to 2.
 */
namespace Erp.Common
{
    /// <summary>
    /// Rule 2 values
    /// </summary>
    public enum UserActionRule2
    {
        Majority_Of_Any_Decision,
        All_Decision_Should_Be_Same,
        Specific_Decision_Occurs
    }
}
