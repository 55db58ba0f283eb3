using System;

namespace Erp.Exceptions
{
    /// <summary>
    /// An error to show to the user. StopProcess tells the caller to stop what it was doing
    /// (the server refused the request); otherwise the request was queued and the caller goes on.
    /// </summary>
    public class ErpCustomException : Exception
    {
        public ErpCustomException(string message, bool stopProcess) : base(message)
        {
            StopProcess = stopProcess;
        }

        public bool StopProcess { get; }
    }
}
