// JX-Client (JX_Module.exe) の代わり (stand-in): 外部製品の EDI クライアントで、ここには無い。
// 遠隔の EDI サーバの代わりに、このインストールフォルダの remote\receive（相手から届くデータを置く所）と
// remote\send（送ったデータが着く所）の間でファイルを動かすだけ。
// 入力: data\param\parameter.dat（mode=10 受信 / 20 送信）。
// 出力: 受信は remote\receive のファイルを data\receive\ok へ、送信は data\send\request のファイルを remote\send と data\send\ok へ。
// 結果: data\sts\status.sts（returnCode / count / errorCount / serverNo）、Shift_JIS。通信エラーは無い（returnCode 000）。
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

static class Program
{
    static int Main()
    {
        string dir = AppDomain.CurrentDomain.BaseDirectory;
        Encoding sjis = Encoding.GetEncoding("Shift_JIS");
        var param = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        foreach (string line in File.ReadAllText(Path.Combine(dir, "data", "param", "parameter.dat"), sjis).Split('\r', '\n'))
        {
            int eq = line.IndexOf('=');
            if (eq > 0) param[line.Substring(0, eq).Trim()] = line.Substring(eq + 1).Trim();
        }
        string mode = param.ContainsKey("mode") ? param["mode"] : "";
        int count = 0;
        if (mode == "10")
        {
            string from = Path.Combine(dir, "remote", "receive");
            string to = Path.Combine(dir, "data", "receive", "ok");
            Directory.CreateDirectory(from);
            Directory.CreateDirectory(to);
            foreach (string f in Directory.GetFiles(from))
            {
                File.Move(f, Path.Combine(to, Path.GetFileName(f)));
                count++;
            }
        }
        else if (mode == "20")
        {
            // 送信待ち（data\send\request）のファイルを相手（remote\send）へ渡し、data\send\ok へ移す
            string req = Path.Combine(dir, "data", "send", "request");
            string remote = Path.Combine(dir, "remote", "send");
            string ok = Path.Combine(dir, "data", "send", "ok");
            Directory.CreateDirectory(req);
            Directory.CreateDirectory(remote);
            Directory.CreateDirectory(ok);
            foreach (string f in Directory.GetFiles(req))
            {
                string name = Path.GetFileName(f);
                File.Copy(f, Path.Combine(remote, name + "_" + DateTime.Now.ToString("yyyyMMddHHmmssfff")), true);
                File.Copy(f, Path.Combine(ok, name), true);
                File.Delete(f);
                count++;
            }
        }
        string sts = Path.Combine(dir, "data", "sts");
        Directory.CreateDirectory(sts);
        File.WriteAllText(Path.Combine(sts, "status.sts"),
            "returnCode=000\r\ncount=" + count + "\r\nerrorCount=0\r\nserverNo=" + (param.ContainsKey("serverNo") ? param["serverNo"] : "") + "\r\n", sjis);
        return 0;
    }
}
