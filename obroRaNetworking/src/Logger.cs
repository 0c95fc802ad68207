/*
 * Static logging entry points. Each message overload has an optional timeStamp flag, default true,
 * that gates the private time-stamp helper. The Exception overload forwards the message, then the
 * stack trace.
 */
using System;

namespace obroRa.Networking
{
	public static class Logger
	{
        public static void Write(string msg, bool timeStamp = true)
        {
            if (timeStamp)
            {
                _WriteTimeStamp();
            }
        }

        public static void WriteLine(string msg, bool timeStamp = true)
		{
			if (timeStamp)
			{
				_WriteTimeStamp();
			}
		}

		private static void _WriteTimeStamp()
		{
		}

		public static void WriteLine(Exception ex)
		{
			WriteLine(ex.Message, true);
			WriteLine(ex.StackTrace.ToString(), true);
		}
	}
}
