namespace ERP.Helpers
{
    /// <summary>
    /// An alert sent through MessagingCenter under the "message" key.
    /// </summary>
    public class MessagingCenterAlert
    {
        public string Title { get; set; }
        public string Message { get; set; }
        public string Cancel { get; set; }
    }
}
