// ACMSlite（PRIVANO Lite）ゲートウェイの代わり (stand-in): 外部製品（Windows サービスと Java のコマンド群）で、ここには無い。
// 一つの exe を、インストールフォルダ（acmslite.properties のあるフォルダ）に "load" として、
// java\jdk1.5.0_11\bin（または jdk1.6.0_18）に "java" として置いて使う（TorlaVel がこの名前で呼ぶ）。
// 遠隔の EDI サーバの代わりに、インストールフォルダの remote\receive（相手から届くデータを置く所）と
// remote\send（送ったデータが着く所）の間でファイルを動かし、転送毎に acmslite.properties の
// next.command（転送後コマンド BrariTraComm.exe）を「結果 コード データID ファイル NOCMD」で動かす。
//   load -G <業務名>          受信: remote\receive の各ファイルを data\receive へ移し、OK 0100 <名前の頭3文字>。無ければ OK 0000
//   load -G <業務名> <file>   送信: file を remote\send\<業務名>_<名前> へ写し、OK 0200 <業務名>
//   java ... lite_gymstscmd -c inq     障害（down ファイルがある）なら「日時,down」の行、無ければ「該当するデータはありません」
//   java ... lite_gymstscmd -c chg     未完了の取消: 見出しと down の行数、down を消す
//   java ... lite_logcmd               log\abnormal.log の行（無ければ「該当データはありません」）
//   java ... lite_gym_import -i <file> 定義を gym\import.xml に写す / lite_gym_export -o <file> その写しを返す
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Text;

static class Program
{
    static string Home;

    static int Main(string[] args)
    {
        Console.OutputEncoding = new UTF8Encoding(false);
        Home = AppDomain.CurrentDomain.BaseDirectory;
        while (Home != null && !File.Exists(Path.Combine(Home, "acmslite.properties")))
            Home = Path.GetDirectoryName(Home.TrimEnd(Path.DirectorySeparatorChar));
        if (Home == null) { Console.WriteLine("acmslite.properties がありません"); return 9; }

        var a = args.ToList();
        int cp = a.IndexOf("-classpath");
        if (cp >= 0) a.RemoveRange(cp, 2);
        if (a.Count >= 2 && a[0] == "-G") return Load(a[1], a.Count > 2 ? a[2] : null);
        if (a.Count == 0) return 9;
        string tool = a[0];
        string down = Path.Combine(Home, "down");
        switch (tool)
        {
            case "lite_gymstscmd":
                if (Opt(a, "-c") == "inq")
                {
                    if (File.Exists(down)) foreach (string l in File.ReadAllLines(down)) Console.WriteLine(l);
                    else Console.WriteLine("該当するデータはありません");
                    return 0;
                }
                Console.WriteLine("STATUS CHANGE");
                if (File.Exists(down)) { foreach (string l in File.ReadAllLines(down)) Console.WriteLine(l); File.Delete(down); }
                return 0;
            case "lite_logcmd":
                string log = Path.Combine(Home, "log", "abnormal.log");
                if (File.Exists(log)) foreach (string l in File.ReadAllLines(log)) Console.WriteLine(l);
                else Console.WriteLine("該当データはありません");
                return 0;
            case "lite_gym_import":
                Directory.CreateDirectory(Path.Combine(Home, "gym"));
                File.Copy(Opt(a, "-i"), Path.Combine(Home, "gym", "import.xml"), true);
                return 0;
            case "lite_gym_export":
                string imp = Path.Combine(Home, "gym", "import.xml");
                if (File.Exists(imp)) File.Copy(imp, Opt(a, "-o"), true);
                else File.WriteAllText(Opt(a, "-o"), "<PRIVANOLiteData/>");
                return 0;
        }
        Console.WriteLine("unknown command " + tool);
        return 9;
    }

    static string Opt(List<string> a, string name)
    {
        int i = a.IndexOf(name);
        return i >= 0 && i + 1 < a.Count ? a[i + 1] : "";
    }

    static int Load(string gym, string sendFile)
    {
        if (sendFile != null)
        {
            string remote = Path.Combine(Home, "remote", "send");
            Directory.CreateDirectory(remote);
            File.Copy(sendFile, Path.Combine(remote, gym + "_" + Path.GetFileName(sendFile)), true);
            return Next("OK", "0200", gym, sendFile);
        }
        string from = Path.Combine(Home, "remote", "receive");
        string to = Path.Combine(Home, "data", "receive");
        Directory.CreateDirectory(from);
        Directory.CreateDirectory(to);
        string[] files = Directory.GetFiles(from).OrderBy(f => f).ToArray();
        if (files.Length == 0) return Next("OK", "0000", "DMY", "Dummy");
        foreach (string f in files)
        {
            string dst = Path.Combine(to, Path.GetFileName(f));
            if (File.Exists(dst)) File.Delete(dst);
            File.Move(f, dst);
            string name = Path.GetFileName(f);
            int rc = Next("OK", "0100", name.Length > 3 ? name.Substring(0, 3) : name, dst);
            if (rc != 0) return rc;
        }
        return 0;
    }

    // 転送後コマンド（next.command）を動かして終わりを待つ
    static int Next(string result, string code, string dataId, string file)
    {
        string cmd = File.ReadAllLines(Path.Combine(Home, "acmslite.properties"))
            .Where(l => l.StartsWith("next.command=")).Select(l => l.Substring("next.command=".Length).Trim()).FirstOrDefault();
        if (string.IsNullOrEmpty(cmd)) return 0;
        var psi = new ProcessStartInfo(cmd, string.Join(" ", new[] { result, code, dataId, file, "NOCMD" }.Select(s => "\"" + s + "\"")));
        psi.UseShellExecute = false;
        using (Process p = Process.Start(psi)) { p.WaitForExit(); return p.ExitCode; }
    }
}
