namespace Erp.Services
{
    /// <summary>
    /// A toast: a short message that shows for a moment without stopping the user. The platform
    /// registers the implementation in the DependencyService.
    /// </summary>
    public interface IMessage
    {
        void LongAlert(string message);
        void ShortAlert(string message);
    }
}
