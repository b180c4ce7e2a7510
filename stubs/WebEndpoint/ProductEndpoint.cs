// Stand-in for the installed product's web endpoint that the update plug-in reads:
// GET http://localhost/scripts/mill/WinData.dll?AutoUpdateInfo answers the text of a file ("version<TAB>serial").
// Served on this machine by HttpListener (port 80 needs root); Dispose stops it.
using System;
using System.IO;
using System.Net;
using System.Text;

namespace WebEndpoint
{
    public sealed class ProductEndpoint : LocalService
    {
        private readonly string datafile;

        /// <param name="datafile">the file whose text is answered; a missing file answers 404</param>
        public ProductEndpoint(string datafile, int port = 80) : base(port, "/scripts/mill/")
        {
            this.datafile = datafile;
        }

        protected override void Answer(HttpListenerRequest request, HttpListenerResponse response)
        {
            var asked = request.Url.AbsolutePath.EndsWith("/WinData.dll", StringComparison.OrdinalIgnoreCase)
                && request.Url.Query.Equals("?AutoUpdateInfo", StringComparison.OrdinalIgnoreCase);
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
    }
}
