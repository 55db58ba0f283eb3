namespace Erp.Common
{
    /// <summary>
    /// Message modes to send message s
    /// </summary>
    public enum MessageMode
    {
        Email,
        Sms
    }
}
