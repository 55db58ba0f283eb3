namespace Erp.Common
{
    /// <summary>
    /// Rule 1 values to the user action 
    /// </summary>
    public enum UserActionRule1
    {
        AnyUser,
        AllUsers
    }
}
