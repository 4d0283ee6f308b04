using System;

namespace SharedComponents
{
    /// <summary>
    /// An ebMS processing error: the message is the description, and the ebMS error code
    /// (such as "EBMS:1103") is kept in Data under "ErrorCode" so that callers listing
    /// Data show it.
    /// </summary>
    [Serializable]
    public class ebMSException : Exception
    {
        public ebMSException(string errorCode, string message) : base(message)
        {
            Data["ErrorCode"] = errorCode;
        }
    }
}
