/*
 * Checks ClsGETINFO against a local HttpListener that answers every request with the date
 * 2026121401. The first judgmentNewInfo, made while the new registry key is empty, sends
 * INFO_DATE=0000000000 and returns 1. After that, getNewDateRegist gives that date, the same call
 * again returns 0, and a URL on port 1 returns 4.
 */
using System;
using System.Net;
using System.Text;
using System.Threading;
using Microsoft.Win32;
using Xunit;

namespace CsTests
{
    public class INFORMATIONTests
    {
        [Fact]
        public void JudgmentReportsANewerNoticeOnceAndKeepsItsDate()
        {
            int port = new Random().Next(20000, 40000);
            string url = "http://127.0.0.1:" + port + "/INFO/newRequest.jsp";
            string query = null;
            var listener = new HttpListener();
            listener.Prefixes.Add("http://127.0.0.1:" + port + "/");
            listener.Start();
            var server = new Thread(() =>
            {
                // Serves at most two requests; query keeps the query string of the latest one.
                for (int i = 0; i < 2; i++)
                {
                    var ctx = listener.GetContext();
                    query = ctx.Request.Url.Query;
                    byte[] body = Encoding.GetEncoding("shift-jis").GetBytes("2026121401");
                    ctx.Response.OutputStream.Write(body, 0, body.Length);
                    ctx.Response.Close();
                }
            });
            server.Start();
            string code = "T" + Guid.NewGuid().ToString("N").Substring(0, 8);
            string key = @"SOFTWARE\EVRIFEN\QUATEREN\" + code;
            Registry.LocalMachine.CreateSubKey(key).Close();
            try
            {
                var info = new INFORMATION.ClsGETINFO(url);
                Assert.Equal(1, info.judgmentNewInfo(code, "0001", "7.0"));
                // Checked straight after the first call, before a later request can replace query.
                Assert.Contains("SYA_CODE=" + code + "&TORI_CODE=0001&INFO_DATE=0000000000&VERSION=7.0", query);
                Assert.Equal("2026121401", info.getNewDateRegist(code));
                Assert.Equal(0, info.judgmentNewInfo(code, "0001", "7.0"));
                Assert.Equal(4, new INFORMATION.ClsGETINFO("http://127.0.0.1:1/none").judgmentNewInfo(code, "0001", "7.0"));
            }
            finally
            {
                // The random code's key is removed even when an assertion fails; false means no
                // error if the key is already gone.
                Registry.LocalMachine.DeleteSubKeyTree(key, false);
                listener.Stop();
            }
        }
    }
}
