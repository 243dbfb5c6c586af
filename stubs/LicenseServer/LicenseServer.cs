// Stand-in for the licence server that Main_clases.Security.check_license asks. It is not the
// real server: it listens on this machine only and refuses every licence it is asked about.
using System;
using System.IO;
using System.Net;
using System.Text;
using System.Web;

namespace LicenseServer
{
    public static class LicenseServerStandIn
    {
        /// <summary>Starts answering on prefix (e.g. http://127.0.0.1:8111/) until the listener is stopped.</summary>
        public static HttpListener Start(string prefix)
        {
            var listener = new HttpListener();
            listener.Prefixes.Add(prefix);
            listener.Start();
            listener.BeginGetContext(Answer, listener);
            return listener;
        }

        private static void Answer(IAsyncResult ar)
        {
            var listener = (HttpListener)ar.AsyncState;
            HttpListenerContext context;
            try { context = listener.EndGetContext(ar); }
            catch (Exception) { return; }
            listener.BeginGetContext(Answer, listener);
            string form;
            using (var reader = new StreamReader(context.Request.InputStream)) form = reader.ReadToEnd();
            string user = HttpUtility.ParseQueryString(form)["username"] ?? "";
            // No newer version, the update link kept, the licence ended at 0 ms, and the reason.
            string body = "{\"id\":[1],\"title\":[\"License\"],\"msg\":[\"0.0\",\"\",\"0\",\"No valid licence for user '" + user.Replace("\\", "").Replace("\"", "") + "'.\"]}";
            byte[] bytes = Encoding.UTF8.GetBytes(body);
            context.Response.ContentType = "application/json";
            context.Response.OutputStream.Write(bytes, 0, bytes.Length);
            context.Response.Close();
        }

        public static void Main(string[] args)
        {
            var listener = Start(args.Length > 0 ? args[0] : "http://127.0.0.1:8111/");
            Console.WriteLine("Licence server stand-in: refusing every licence. Press Enter to stop.");
            Console.ReadLine();
            listener.Stop();
        }
    }
}
