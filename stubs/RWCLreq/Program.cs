// RWCLreq.exe の代わり (stand-in)。ROS3 で相手先のサーバーとは通信しない。
// 070_ITBP ClsITB051 が渡す 12 個の引数 (エージェント IP, ポート, 自 IP, ブラウザ, TCP 時間, デバッグ, センターのファイル名,
// グループ ID, ユーザー ID, パスワード, URL, "c") のうちファイル名を使い、クライアント定義ファイル RWCLreq.ini
// (この exe の横、[ROS3WEB] ros3_Default.Folder = データフォルダ: 設定 CF014_ROS3_TEIGI もこれを指す) のデータフォルダと、
// このマシンの送信フォルダ SEND・受信フォルダ RECV (この exe の横) の間でデータを動かす:
//   データフォルダに送るファイルがあれば送信 (データフォルダ → SEND\<ファイル名>、送ったファイルは消す)、
//   無ければ受信 (RECV\<ファイル名> → データフォルダ\<ファイル名>、更新日時を 2000/01/01 にして送信の対象から外す)。
// 結果はログ RWCLreqLOG<日>.txt の最後の行 "... (コード)" (0 正常、-2011 受信データなし、-9001 引数・定義の誤り)。
using System;
using System.IO;
using System.Reflection;

static class Program
{
    static readonly DateTime Received = new DateTime(2000, 1, 1);

    static int Main(string[] args)
    {
        string dir = Path.GetDirectoryName(Assembly.GetEntryAssembly().Location);
        string file = args.Length == 12 ? args[6] : null;
        int code = file == null ? -9001 : Run(dir, file);
        string log = Path.Combine(dir, "RWCLreqLOG" + DateTime.Now.ToString("dd") + ".txt");
        File.AppendAllText(log, DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss") + " RWCLreq " + file + " end (" + code + ")\r\n");
        return code == 0 ? 0 : 1;
    }

    static int Run(string dir, string file)
    {
        string data = null;
        string ini = Path.Combine(dir, "RWCLreq.ini");
        if (File.Exists(ini))
        {
            foreach (string line in File.ReadAllLines(ini))
            {
                int eq = line.IndexOf('=');
                if (eq > 0 && line.Substring(0, eq).Trim() == "ros3_Default.Folder")
                    data = line.Substring(eq + 1).Trim().Replace('\\', Path.DirectorySeparatorChar);
            }
        }
        if (string.IsNullOrEmpty(data) || !Directory.Exists(data)) return -9001;
        // 受信して置いたファイルは更新日時を Received にしてあり、送信の対象にしない
        string[] outgoing = Array.FindAll(Directory.GetFiles(data), f => File.GetLastWriteTime(f) != Received);
        if (outgoing.Length > 0)
        {
            Directory.CreateDirectory(Path.Combine(dir, "SEND"));
            foreach (string f in outgoing)
            {
                File.Copy(f, Path.Combine(dir, "SEND", file), true);
                File.Delete(f);
            }
            return 0;
        }
        string src = Path.Combine(dir, "RECV", file);
        if (!File.Exists(src)) return -2011;
        string dst = Path.Combine(data, file);
        File.Copy(src, dst, true);
        File.SetLastWriteTime(dst, Received);
        File.Delete(src);
        return 0;
    }
}
