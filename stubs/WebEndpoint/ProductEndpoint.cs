// Stand-in for the installed product's web endpoint that the update plug-in reads:
// GET http://localhost/scripts/mill/WinData.dll?AutoUpdateInfo answers the text of a file ("version<TAB>serial").
// Served on this machine by HttpListener (port 80 needs root); Dispose stops it.
using System;
using System.IO;
using System.Net;
using System.Text;
using System.Threading;

namespace WebEndpoint
{
    public sealed class ProductEndpoint : IDisposable
    {
        private readonly HttpListener listener = new HttpListener();
        private readonly string datafile;

        /// <param name="datafile">the file whose text is answered; a missing file answers 404</param>
        public ProductEndpoint(string datafile, int port = 80)
        {
            this.datafile = datafile;
            listener.Prefixes.Add(string.Format("http://localhost:{0}/scripts/mill/", port));
            listener.Start();
            new Thread(Serve) { IsBackground = true }.Start();
        }

        private void Serve()
        {
            while (listener.IsListening)
            {
                HttpListenerContext context;
                try { context = listener.GetContext(); }
                catch (Exception) { return; }
                var response = context.Response;
                try
                {
                    var asked = context.Request.Url.AbsolutePath.EndsWith("/WinData.dll", StringComparison.OrdinalIgnoreCase)
                        && context.Request.Url.Query.Equals("?AutoUpdateInfo", StringComparison.OrdinalIgnoreCase);
                    if (asked && File.Exists(datafile))
                    {
                        var body = Encoding.UTF8.GetBytes(File.ReadAllText(datafile).Trim());
                        response.ContentType = "text/plain";
                        response.OutputStream.Write(body, 0, body.Length);
                    }
                    else
                    {
                        response.StatusCode = 404;
                    }
                }
                finally
                {
                    response.Close();
                }
            }
        }

        public void Dispose()
        {
            listener.Close();
        }
    }
}
