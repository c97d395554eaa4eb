// Stand-in for the remote JX server (stubs/JxServer): a small SOAP-over-HTTP listener on 127.0.0.1.
// PutDocument keeps the document in the receiver's box; GetDocument hands back the oldest unconfirmed document
// for the receiverId (also by formatType / documentType when they are given) or GetDocumentResult false when there
// is none; ConfirmDocument takes the document with that messageId out of the box. Nothing is canned: what a run
// reads is what was put. A request it cannot read gets a SOAP Fault (HTTP 500).
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Security;
using System.Text;
using System.Threading;
using System.Xml.Linq;

namespace JxServerStandIn
{
    /// <summary>箱に置かれた文書。</summary>
    public class JxDocument
    {
        public string MessageId, SenderId, ReceiverId, FormatType, DocumentType, CompressType, Data;
    }

    public sealed class JxServer : IDisposable
    {
        private readonly HttpListener listener = new HttpListener();
        private readonly Thread thread;
        private readonly List<JxDocument> documents = new List<JxDocument>();

        public int Port { get; private set; }
        public string Url { get { return string.Format("http://127.0.0.1:{0}/jx/", Port); } }

        /// <summary>port 0 は空いている番号を選びます。</summary>
        public JxServer(int port = 0)
        {
            Port = port != 0 ? port : FreePort();
            listener.Prefixes.Add(Url);
            listener.Start();
            thread = new Thread(Serve) { IsBackground = true, Name = "JxServer" };
            thread.Start();
        }

        public static int FreePort()
        {
            TcpListener probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            return port;
        }

        /// <summary>受信者の箱に残っている文書。</summary>
        public List<JxDocument> Box(string receiverId)
        {
            lock (documents) return documents.Where(d => d.ReceiverId == receiverId).ToList();
        }

        /// <summary>文書を箱に置きます（PutDocument と同じ）。</summary>
        public void Put(JxDocument document)
        {
            lock (documents) documents.Add(document);
        }

        private void Serve()
        {
            while (listener.IsListening)
            {
                HttpListenerContext context;
                try { context = listener.GetContext(); }
                catch (Exception) { return; }
                string answer;
                int status = 200;
                try
                {
                    XDocument request;
                    using (Stream body = context.Request.InputStream) request = XDocument.Load(body);
                    XElement call = request.Descendants().First(e => e.Name.LocalName == "Body").Elements().First();
                    answer = Dispatch(call);
                }
                catch (Exception ex)
                {
                    status = 500;
                    answer = string.Format("<soap:Fault><faultcode>soap:Client</faultcode><faultstring>{0}</faultstring><detail/></soap:Fault>", SecurityElement.Escape(ex.Message));
                }
                byte[] bytes = Encoding.UTF8.GetBytes(
                    "<?xml version=\"1.0\" encoding=\"utf-8\"?><soap:Envelope xmlns:soap=\"http://schemas.xmlsoap.org/soap/envelope/\"><soap:Body>"
                    + answer + "</soap:Body></soap:Envelope>");
                context.Response.StatusCode = status;
                context.Response.ContentType = "text/xml; charset=utf-8";
                context.Response.ContentLength64 = bytes.Length;
                context.Response.OutputStream.Write(bytes, 0, bytes.Length);
                context.Response.Close();
            }
        }

        private static string Field(XElement call, string name)
        {
            XElement element = call.Elements().FirstOrDefault(e => e.Name.LocalName == name);
            return element == null ? null : element.Value;
        }

        private string Dispatch(XElement call)
        {
            string ns = call.Name.NamespaceName;
            switch (call.Name.LocalName)
            {
                case "PutDocument":
                    JxDocument put = new JxDocument
                    {
                        MessageId = Field(call, "messageId"), SenderId = Field(call, "senderId"), ReceiverId = Field(call, "receiverId"),
                        FormatType = Field(call, "formatType"), DocumentType = Field(call, "documentType"),
                        CompressType = Field(call, "compressType") ?? string.Empty, Data = Field(call, "data")
                    };
                    Convert.FromBase64String(put.Data ?? string.Empty);
                    if (string.IsNullOrEmpty(put.MessageId) || string.IsNullOrEmpty(put.ReceiverId)) throw new ArgumentException("messageId / receiverId");
                    Put(put);
                    return Answer(ns, "PutDocumentResponse", new XElement(XName.Get("PutDocumentResult", ns), "true"));
                case "GetDocument":
                    string receiver = Field(call, "receiverId"), format = Field(call, "formatType"), type = Field(call, "documentType");
                    JxDocument found;
                    lock (documents)
                        found = documents.FirstOrDefault(d => d.ReceiverId == receiver
                            && (string.IsNullOrEmpty(format) || d.FormatType == format) && (string.IsNullOrEmpty(type) || d.DocumentType == type));
                    if (found == null) return Answer(ns, "GetDocumentResponse", new XElement(XName.Get("GetDocumentResult", ns), "false"));
                    return Answer(ns, "GetDocumentResponse", new XElement(XName.Get("GetDocumentResult", ns), "true"),
                        new XElement(XName.Get("messageId", ns), found.MessageId), new XElement(XName.Get("data", ns), found.Data),
                        new XElement(XName.Get("senderId", ns), found.SenderId), new XElement(XName.Get("receiverId", ns), found.ReceiverId),
                        new XElement(XName.Get("formatType", ns), found.FormatType), new XElement(XName.Get("documentType", ns), found.DocumentType),
                        new XElement(XName.Get("compressType", ns), found.CompressType));
                case "ConfirmDocument":
                    string id = Field(call, "messageId"), to = Field(call, "receiverId");
                    bool removed;
                    lock (documents)
                    {
                        JxDocument confirmed = documents.FirstOrDefault(d => d.MessageId == id && d.ReceiverId == to);
                        removed = confirmed != null && documents.Remove(confirmed);
                    }
                    return Answer(ns, "ConfirmDocumentResponse", new XElement(XName.Get("ConfirmDocumentResult", ns), removed ? "true" : "false"));
                default:
                    throw new NotSupportedException(call.Name.LocalName);
            }
        }

        private static string Answer(string ns, string name, params XElement[] content)
        {
            return new XElement(XName.Get(name, ns), content).ToString(SaveOptions.DisableFormatting);
        }

        public void Dispose()
        {
            try { listener.Stop(); listener.Close(); } catch (ObjectDisposedException) { }
        }

        /// <summary>JxServer.exe [port]：Enter で終わります。</summary>
        public static void Main(string[] args)
        {
            using (JxServer server = new JxServer(args.Length > 0 ? int.Parse(args[0]) : 0))
            {
                Console.WriteLine("JX server stand-in: {0} (Enter to stop)", server.Url);
                Console.ReadLine();
            }
        }
    }
}
