using System;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Text;
using NLog;

namespace Sage.NA.AT_AU.Util
{
    /// <summary>
    /// The common log lines: method begin/end, exceptions, and "label: value" lines of the ToString dumps.
    /// </summary>
    public static class MyOutput
    {
        private static readonly Logger logger = LogManager.GetLogger("Sage.NA.AT_AU");

        public static void LogBegin(string method, string message)
        {
            logger.Trace("Begin {0} {1}", method, message);
        }

        public static void LogEnd(string method, string message)
        {
            logger.Trace("End {0} {1}", method, message);
        }

        public static void LogException(Exception ex, string method, string message)
        {
            logger.Error(ex, "Exception in {0}: {1} {2}", method, ex.Message, message);
        }

        public static void Appendline(StringBuilder sb, string label, string value)
        {
            sb.AppendLine(string.Format("\t{0,-26} {1}", label + ":", value));
        }
    }

    public static class ReflectionUtil
    {
        /// <summary>the name of the method that calls this one</summary>
        [MethodImpl(MethodImplOptions.NoInlining)]
        public static string get_current_method_name()
        {
            return MethodName(2);
        }

        [MethodImpl(MethodImplOptions.NoInlining)]
        internal static string MethodName(int skip)
        {
            var method = new StackFrame(skip, false).GetMethod();
            return method == null ? string.Empty : method.DeclaringType.Name + "." + method.Name;
        }
    }

    /// <summary>
    /// Lets the UI thread handle its queued work while a caller waits in a loop; a thread without a UI only pauses briefly.
    /// </summary>
    public static class DispatcherHelper
    {
        public static void DoEvents()
        {
            var dispatcher = System.Windows.Threading.Dispatcher.FromThread(System.Threading.Thread.CurrentThread);
            if (dispatcher == null)
            {
                System.Threading.Thread.Sleep(10);
                return;
            }
            var frame = new System.Windows.Threading.DispatcherFrame();
            dispatcher.BeginInvoke(System.Windows.Threading.DispatcherPriority.Background,
                new System.Windows.Threading.DispatcherOperationCallback(f => { ((System.Windows.Threading.DispatcherFrame)f).Continue = false; return null; }), frame);
            System.Windows.Threading.Dispatcher.PushFrame(frame);
        }
    }

    public class EventArgs<T> : EventArgs
    {
        public EventArgs(T value) { Value = value; }
        public T Value { get; private set; }
    }

    public class EventArgs<T1, T2> : EventArgs
    {
        public EventArgs(T1 value1, T2 value2) { Value1 = value1; Value2 = value2; }
        public T1 Value1 { get; private set; }
        public T2 Value2 { get; private set; }
    }

    /// <summary>the states the console shows as icons</summary>
    public static class Agent
    {
        public enum FeatureStatus { Active = 1, NearExpire = 2, Expired = 3, ExtendedSupport = 4 };
        public enum ProductStatus { Active = 11, NearExpire = 12, Expired = 13, ExtendedSupport = 14 };
    }
}

namespace Sage.NA.AT_AU
{
    /// <summary>
    /// The console (namespace Sage.NA.AT_AU.Console) asks for the method name as a property; code under
    /// Sage.NA.AT_AU finds this class before Util.ReflectionUtil, and both give the same name.
    /// </summary>
    public static class ReflectionUtil
    {
        public static string current_method_name
        {
            [MethodImpl(MethodImplOptions.NoInlining)]
            get { return Util.ReflectionUtil.MethodName(2); }
        }
    }
}
