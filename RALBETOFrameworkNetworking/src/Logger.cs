/*
 * Static tracing hooks, each gated by one public flag: a hook returns at once when its flag is
 * false, otherwise it finds the traced method from the current stack trace and hands a formatted
 * line to WriteLine. Invoked/Finished pairs bracket a method, and Write(Exception) reports the
 * catching method, its frame, the message and the stack trace.
 */
using System;
using System.Diagnostics;

namespace RALBETO.Framework.Networking
{
    public static class Logger
    {
        /// <summary>
        /// All four flags default to false, so nothing is traced until one is set; NetworkEvent
        /// covers PostReceive, NetworkTraffic covers sends and receive callbacks, Method covers
        /// Close and OnDisconnected.
        /// </summary>
        public static bool ExceptionTracking;
        public static bool MethodTracking;
        public static bool NetworkEventTracking;
        public static bool NetworkTrafficTracking;

        internal static void NetworkEventInvoked()
        {
            if (NetworkEventTracking == false)
            {
                return;
            }
            WriteLine(String.Format("{0} invoked", WhoAmI()));
        }

        internal static void NetworkEventFinished()
        {
            if (NetworkEventTracking == false)
            {
                return;
            }
            WriteLine(String.Format("{0} finished", WhoAmI()));
        }

        internal static void NetworkTrafficInvoked()
        {
            if (NetworkTrafficTracking == false)
            {
                return;
            }
            WriteLine(String.Format("{0} invoked", WhoAmI()));
        }

        internal static void NetworkTrafficFinished()
        {
            if (NetworkTrafficTracking == false)
            {
                return;
            }
            WriteLine(String.Format("{0} finished", WhoAmI()));
        }

        internal static void MethodInvoked()
        {
            if (MethodTracking == false)
            {
                return;
            }
            WriteLine(String.Format("{0} invoked", WhoAmI()));
        }

        internal static void MethodFinished()
        {
            if (MethodTracking == false)
            {
                return;
            }
            WriteLine(String.Format("{0} finished", WhoAmI()));
        }

        internal static void Write(Exception ex)
        {
            if (ExceptionTracking == false)
            {
                return;
            }
            // Frame 2 counted from WhereAmI is the caller of Write, the method whose catch block
            // logged the exception.
            var frame = WhereAmI();
            WriteLine(String.Format("==== {0} caught an exception ====", frame.GetMethod()));
            WriteLine(frame.ToString());
            WriteLine(String.Format("{0}{1}{2}", ex.Message, Environment.NewLine, ex.StackTrace));
            WriteLine("==========");
        }

        internal static void WriteLine(string text)
        {
        }

        private static StackFrame WhereAmI(int offset = 1) // 1 = caller of this method
        {
            var stackTrace = new StackTrace(true);
            stackTrace.GetFrames();
            return stackTrace.GetFrame(offset + 1); // 0 = whereami, 1 = caller
        }

        private static string WhoAmI(int offset = 0)
        {
            // With the default offset this reads frame 3: WhereAmI, WhoAmI, the hook such as
            // MethodInvoked, then the method being traced.
            return WhereAmI(offset + 2).GetMethod().ToString(); // 0 = whereami, 1 = whoami, 2 = caller
        }
    }
}
