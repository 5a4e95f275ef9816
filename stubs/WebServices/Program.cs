// Stand-in for the web services that the COM libraries call (their servers are not here):
// the login service, company registry and fiscal-link service of 001 (FiscalLink.cs), the
// OAuth, contract and declaration services of 002 (IvaWS.cs) and the expense-report service of
// 003 (NotaSpese.cs).
// One HttpListener on 127.0.0.1 with the port from the command line; users, passwords and the
// rest of its data come from data.json beside it (or the file given as second argument).
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Text;
using System.Threading;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace WebServices
{
    public partial class WebServer
    {
        private readonly HttpListener listener = new HttpListener();
        private readonly JObject data;
        private readonly object sync = new object();

        public WebServer(int port, string dataFile)
        {
            data = JObject.Parse(File.ReadAllText(dataFile));
            listener.Prefixes.Add("http://127.0.0.1:" + port + "/");
        }

        public static void Main(string[] args)
        {
            if (args.Length < 1) { Console.WriteLine("usage: WebServices.exe port [data.json]"); return; }
            string file = args.Length > 1 ? args[1] : Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data.json");
            new WebServer(int.Parse(args[0]), file).Start();
            Console.WriteLine("listening on http://127.0.0.1:" + args[0] + "/");
            Thread.Sleep(Timeout.Infinite);
        }

        public void Start()
        {
            listener.Start();
            new Thread(() =>
            {
                while (listener.IsListening)
                {
                    HttpListenerContext ctx;
                    try { ctx = listener.GetContext(); } catch { return; }
                    ThreadPool.QueueUserWorkItem(_ => Handle(ctx));
                }
            }) { IsBackground = true }.Start();
        }

        public void Stop() { listener.Close(); }

        private void Handle(HttpListenerContext ctx)
        {
            var req = new Request { Ctx = ctx, Path = ctx.Request.Url.AbsolutePath.TrimEnd('/') };
            using (var r = new StreamReader(ctx.Request.InputStream, Encoding.UTF8)) req.Body = r.ReadToEnd();
            int status; object reply;
            try
            {
                lock (sync) status = Route(req, out reply);
            }
            catch (Exception e)
            {
                status = 400; reply = new { code = "400", message = e.Message };
            }
            byte[] bytes = Encoding.UTF8.GetBytes(reply as string ?? JsonConvert.SerializeObject(reply));
            ctx.Response.StatusCode = status;
            ctx.Response.ContentType = reply is string ? "application/xml" : "application/json";
            ctx.Response.ContentLength64 = bytes.Length;
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
            ctx.Response.Close();
        }

        private int Route(Request req, out object reply)
        {
            reply = null;
            int status;
            if (FiscalLink(req, ref reply, out status)) return status;
            if (NotaSpese(req, ref reply, out status)) return status;
            if (IvaWS(req, ref reply, out status)) return status;
            reply = new { code = "404", message = "unknown path " + req.Path };
            return 404;
        }

        private class Request
        {
            public HttpListenerContext Ctx;
            public string Path;
            public string Body;
            public JObject Json { get { return string.IsNullOrEmpty(Body) ? new JObject() : JObject.Parse(Body); } }
            public bool Post { get { return Ctx.Request.HttpMethod == "POST"; } }
            public string Header(string name) { return Ctx.Request.Headers[name]; }
            public string Query(string name) { return Ctx.Request.QueryString[name]; }
        }

        private static string NewId() { return Guid.NewGuid().ToString("N"); }
    }
}
