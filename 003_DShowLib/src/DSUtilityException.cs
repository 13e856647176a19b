using System;

namespace DShowLib
{
    /// <summary>
    /// [概 要] DShowLibの例外。
    /// </summary>
    public static class DSUtilityException
    {
        public class DSException : Exception
        {
            public DSException(string Message) : base(Message)
            {
            }

            /// <summary>
            /// The original exception is kept as InnerException.
            /// </summary>
            public DSException(Exception Inner, string Message) : base(Message, Inner)
            {
            }
        }
    }
}
