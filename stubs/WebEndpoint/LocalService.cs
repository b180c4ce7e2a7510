// Part of the stand-ins for the product's web endpoint and the billing service: one HttpListener on this machine
// (port 80 needs root) answering its requests on a background thread; Dispose stops it.
using System;
using System.Net;
using System.Threading;

namespace WebEndpoint
{
    public abstract class LocalService : IDisposable
    {
        private readonly HttpListener listener = new HttpListener();

        /// <param name="path">the path the service answers below, e.g. "/scripts/mill/"</param>
        protected LocalService(int port, string path)
        {
            listener.Prefixes.Add(string.Format("http://localhost:{0}{1}", port, path));
            listener.Start();
            new Thread(Serve) { IsBackground = true }.Start();
        }

        /// <summary>writes the answer to one request (the response is closed afterwards)</summary>
        protected abstract void Answer(HttpListenerRequest request, HttpListenerResponse response);

        private void Serve()
        {
            while (listener.IsListening)
            {
                HttpListenerContext context;
                try { context = listener.GetContext(); }
                catch (Exception) { return; }
                try
                {
                    Answer(context.Request, context.Response);
                }
                finally
                {
                    context.Response.Close();
                }
            }
        }

        public void Dispose()
        {
            listener.Close();
        }
    }
}
