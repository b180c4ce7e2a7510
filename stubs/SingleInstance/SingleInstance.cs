// Stand-in for the Microsoft.Shell single-instance helper (SingleInstance<TApplication>, ISingleInstanceApp):
// the first instance holds a named mutex and listens on a named pipe; a later instance sends its command line
// there, and the first instance hands it to ISingleInstanceApp.SignalExternalCommandLineArgs on its UI thread.
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Pipes;
using System.Threading;
using System.Windows;

namespace Microsoft.Shell
{
    public interface ISingleInstanceApp
    {
        bool SignalExternalCommandLineArgs(IList<string> args);
    }

    public static class SingleInstance<TApplication> where TApplication : Application, ISingleInstanceApp
    {
        private const int ConnectTimeout = 3000;
        private static Mutex singleInstanceMutex;
        private static string channelName;

        /// <returns>true for the first instance; false after this instance's command line went to the first one.</returns>
        public static bool InitializeAsFirstInstance(string uniqueName)
        {
            channelName = uniqueName + "_" + Environment.UserName;
            bool firstInstance;
            singleInstanceMutex = new Mutex(true, channelName, out firstInstance);
            if (firstInstance)
            {
                Thread listener = new Thread(Listen) { IsBackground = true, Name = channelName };
                listener.Start();
            }
            else
            {
                SignalFirstInstance(Environment.GetCommandLineArgs());
            }
            return firstInstance;
        }

        public static void Cleanup()
        {
            // Only the mutex is released here; the listener thread stays on the pipe until the
            // process ends, whereas the Microsoft.Shell helper's Cleanup also unregisters the IPC
            // channel it listens on.
            if (singleInstanceMutex != null)
            {
                singleInstanceMutex.Close();
                singleInstanceMutex = null;
            }
        }

        private static void SignalFirstInstance(string[] args)
        {
            try
            {
                using (NamedPipeClientStream client = new NamedPipeClientStream(".", channelName, PipeDirection.Out))
                {
                    client.Connect(ConnectTimeout);
                    using (StreamWriter writer = new StreamWriter(client))
                    {
                        foreach (string arg in args)
                        {
                            writer.WriteLine(arg);
                        }
                    }
                }
            }
            catch (TimeoutException)
            {
            }
            catch (IOException)
            {
            }
        }

        private static void Listen()
        {
            while (true)
            {
                List<string> args = new List<string>();
                try
                {
                    using (NamedPipeServerStream server = new NamedPipeServerStream(channelName, PipeDirection.In))
                    {
                        server.WaitForConnection();
                        using (StreamReader reader = new StreamReader(server))
                        {
                            string line;
                            while ((line = reader.ReadLine()) != null)
                            {
                                args.Add(line);
                            }
                        }
                    }
                }
                catch (IOException)
                {
                    continue;
                }

                Application application = Application.Current;
                if (application != null)
                {
                    application.Dispatcher.BeginInvoke(new Action(() => ((TApplication)application).SignalExternalCommandLineArgs(args)));
                }
            }
        }
    }
}
