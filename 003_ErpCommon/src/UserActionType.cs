namespace Erp.Common
{
    /// <summary>
    /// Type of actions to a user
    /// </summary>
    public enum UserActionType
    {
        Button
    }
}
