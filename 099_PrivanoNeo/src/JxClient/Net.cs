/*
 * Handles the HTTP side of a JX session. WebRequest builds and sends one POST carrying a SOAP
 * document, and WebResponse must follow on the same instance, because it reads the reply through
 * the stored request. Each call first resets the Last* properties, and any exception is classified
 * by fail: connection-level failures are marked for counted retry, and a cancelled request becomes
 * Skip. The temporary file name for received documents is fixed per instance, and Dispose deletes
 * that file. Abort can be called from another thread to cancel the request in flight.
 */
using System;
using System.IO;
using System.Net;
using System.Security.Cryptography.X509Certificates;
using Privano.Neo.Security;

namespace Privano.Neo.JxClient
{
    /// <summary>
    /// JX サーバーとの HTTP(S) のやり取り（JxMethod が作り、Receive / Send が呼ぶ）。
    /// SOAP 文書を POST し（WebRequest）、応答をファイル（受信）またはバイト列（確認・送信）で受け取ります（WebResponse）。
    /// 接続できない・時間切れは回数を数えて再試行（RolesToRetry.ForCount）、HTTP の誤りは再試行しません。
    /// </summary>
    public class Net : IDisposable
    {
        private readonly HttpParameters parameters;
        /// <summary>
        /// Unique per instance: the process id plus a GUID in 32-digit form, such as Jx1234_&lt;32
        /// hex digits&gt;.xml, so concurrent processes and sessions do not share a file.
        /// </summary>
        private readonly string receiveDataFileName;
        private HttpWebRequest request;

        public Common.ResultCode LastResultCode { get; private set; }
        public string LastResultMessage { get; private set; }
        public Common.ErrorLevel LastErrorLevel { get; private set; }
        public string LastHttpStatus { get; private set; }
        public RolesToRetry RoleToRetry { get; private set; }

        public Net(HttpParameters parameters)
        {
            this.parameters = parameters;
            string folder = Path.Combine(Common.GetNeoRoot(), "Temp");
            // CreateDirectory does nothing if the folder already exists.
            Directory.CreateDirectory(folder);
            receiveDataFileName = Path.Combine(folder, string.Format("Jx{0}_{1:N}.xml", System.Diagnostics.Process.GetCurrentProcess().Id, Guid.NewGuid()));
            clear();
        }

        /// <summary>受信した応答文書を置く一時ファイル。</summary>
        public string GetReceiveDataFileName()
        {
            return receiveDataFileName;
        }

        private void clear()
        {
            LastResultCode = Common.ResultCode.Success;
            LastResultMessage = string.Empty;
            LastErrorLevel = Common.ErrorLevel.None;
            LastHttpStatus = string.Empty;
            RoleToRetry = RolesToRetry.None;
        }

        private void fail(Exception ex)
        {
            Logging.DebugException(ex);
            WebException web = ex as WebException;
            // These statuses mean the server could not be reached or the connection broke, so they
            // get Failure level and ForCount. Any other exception, including one that is not a
            // WebException, gets Error level and no retry.
            bool connection = web != null && (web.Status == WebExceptionStatus.ConnectFailure || web.Status == WebExceptionStatus.Timeout
                || web.Status == WebExceptionStatus.NameResolutionFailure || web.Status == WebExceptionStatus.ProxyNameResolutionFailure
                || web.Status == WebExceptionStatus.ReceiveFailure || web.Status == WebExceptionStatus.SendFailure
                || web.Status == WebExceptionStatus.ConnectionClosed || web.Status == WebExceptionStatus.KeepAliveFailure);
            LastResultCode = Common.ResultCode.Failure;
            LastResultMessage = ex.Message;
            LastErrorLevel = connection ? Common.ErrorLevel.Failure : Common.ErrorLevel.Error;
            RoleToRetry = connection ? RolesToRetry.ForCount : RolesToRetry.None;
            // RequestCanceled is the status an aborted HttpWebRequest reports; Skip lets Send's
            // loop stop and report the run as terminated.
            if (web != null && web.Status == WebExceptionStatus.RequestCanceled) LastResultCode = Common.ResultCode.Skip;
        }

        /// <summary>SOAP 文書を送ります。</summary>
        public void WebRequest(SoapElements element, byte[] body)
        {
            Logging.DebugBegan();
            // Clearing first means a success leaves a Success result and an empty status even
            // after an earlier failure.
            clear();
            try
            {
                request = (HttpWebRequest)System.Net.WebRequest.Create(parameters.HostUrl);
                request.Method = "POST";
                request.ContentType = "text/xml; charset=utf-8";
                // The header value is the enum name in double quotes, for example "PutDocument"
                // with its quotes.
                request.Headers.Add("SOAPAction", "\"" + element + "\"");
                // The setting is in seconds: 60 becomes 60000 ms, both for the overall wait and
                // for each stream read or write.
                request.Timeout = parameters.Timeout * 1000;
                request.ReadWriteTimeout = parameters.Timeout * 1000;
                // Each request uses its own connection, which is not kept open for reuse.
                request.KeepAlive = false;
                if (parameters.IsHttpBasicCertification)
                {
                    request.Credentials = new NetworkCredential(parameters.HttpUser, parameters.HttpPassword);
                    request.PreAuthenticate = true;
                }
                // ProxySetting uses the configured server with optional credentials, DefaultProxy
                // uses the system proxy, and any other mode connects directly.
                if (parameters.ProxyMode == Common.ProxyMode.ProxySetting)
                {
                    WebProxy proxy = new WebProxy(parameters.ProxyServer);
                    if (!string.IsNullOrEmpty(parameters.ProxyUser)) proxy.Credentials = new NetworkCredential(parameters.ProxyUser, parameters.ProxyPassword);
                    request.Proxy = proxy;
                }
                else if (parameters.ProxyMode == Common.ProxyMode.DefaultProxy)
                {
                    request.Proxy = System.Net.WebRequest.DefaultWebProxy;
                }
                else
                {
                    request.Proxy = null;
                }
                // A client certificate is attached only when SSL is enabled and a file name is
                // given; the password overload is used only when a password is set.
                if (parameters.IsSslCertification && !string.IsNullOrEmpty(parameters.SslCertificationFileName))
                {
                    X509Certificate certificate = string.IsNullOrEmpty(parameters.SslCertificationPassword)
                        ? Certificates.ClientCertificates(parameters.SslCertificationFileName)
                        : Certificates.ClientCertificates(parameters.SslCertificationFileName, parameters.SslCertificationPassword);
                    request.ClientCertificates.Add(certificate);
                }
                // Content length must be set before the request stream is opened. The body is
                // written in full and the stream closed, after which WebResponse can fetch the
                // reply.
                request.ContentLength = body.Length;
                using (Stream stream = request.GetRequestStream())
                {
                    stream.Write(body, 0, body.Length);
                }
            }
            catch (Exception ex)
            {
                fail(ex);
            }
        }

        /// <summary>応答を受け取ります。Body が FileInfo ならそのファイルへ、でなければバイト列にして Body に置きます。
        /// HTTP 500 は SOAP Fault として本文を渡します。</summary>
        public void WebResponse(Response response)
        {
            Logging.DebugBegan();
            clear();
            HttpWebResponse answer = null;
            try
            {
                try
                {
                    // Requires an earlier successful WebRequest on this instance, because it uses
                    // the stored request.
                    answer = (HttpWebResponse)request.GetResponse();
                }
                catch (WebException ex)
                {
                    // For HTTP error statuses the exception carries the response, which is then
                    // handled like a normal one. Without a response (no connection, timeout,
                    // cancel), the exception is rethrown to fail.
                    answer = ex.Response as HttpWebResponse;
                    if (answer == null) throw;
                }
                LastHttpStatus = ((int)answer.StatusCode).ToString();
                // Only 200 and 500 are read, and 500 carries the SOAP Fault. Any other status,
                // such as 404, becomes a Failure at Error level with a message like "404 Not
                // Found" and no retry, because clear left RoleToRetry at None.
                if (answer.StatusCode != HttpStatusCode.OK && answer.StatusCode != HttpStatusCode.InternalServerError)
                {
                    LastResultCode = Common.ResultCode.Failure;
                    LastResultMessage = string.Format("{0} {1}", LastHttpStatus, answer.StatusDescription);
                    LastErrorLevel = Common.ErrorLevel.Error;
                    return;
                }
                using (Stream stream = answer.GetResponseStream())
                {
                    // A FileInfo Body receives the stream into that file, overwriting earlier
                    // content; otherwise Body is replaced with the bytes read.
                    FileInfo target = response.Body as FileInfo;
                    if (target != null)
                    {
                        using (FileStream output = new FileStream(target.FullName, FileMode.Create, FileAccess.Write))
                        {
                            stream.CopyTo(output);
                        }
                    }
                    else
                    {
                        using (MemoryStream memory = new MemoryStream())
                        {
                            stream.CopyTo(memory);
                            response.Body = memory.ToArray();
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                fail(ex);
            }
            finally
            {
                // The response is closed on every path, including the early return for other
                // statuses.
                if (answer != null) answer.Close();
            }
        }

        public void Abort()
        {
            // The local copy keeps the null check and the call on the same request; before the
            // first WebRequest this does nothing.
            HttpWebRequest current = request;
            if (current != null) current.Abort();
        }

        public void Dispose()
        {
            try
            {
                // Only the temporary receive file is removed; an IOException while deleting it is
                // logged and ignored.
                if (File.Exists(receiveDataFileName)) File.Delete(receiveDataFileName);
            }
            catch (IOException ex)
            {
                Logging.DebugException(ex);
            }
        }
    }
}
