// Z_TCP.EXE の代わり (stand-in)。全銀TCP で相手先のサーバーとは通信しない。
// 070_ITBP ClsITB021 / ClsITB022 がこのフォルダに書いた ZKEYIN.DAT (2 行目 処理区分 1:受信 2:送信 3:再受信 4:再送信、
// 4 行目 ファイル番号) と送受信管理ファイル (送信 SOSNFL / 受信 JUSNFL: 20 件分、DOS ファイル名は 936 バイト目から 50 バイトずつ)
// を読み、データをこのマシンの送信フォルダ SEND と受信フォルダ RECV (この exe の横) の間で動かす:
//   送信: DOS ファイル → SEND\<ファイル名>   受信: RECV\<ファイル名> → DOS ファイル (取り込んだ分は RECV\backup へ、再受信はそこから)
// 結果は STATUS.TXT (0000 正常、2011 受信データなし、9001 ファイルの誤り)。
using System;
using System.IO;
using System.Reflection;
using System.Text;

[assembly: AssemblyVersion("5.0.0.0")]
[assembly: AssemblyFileVersion("5.0.0.0")]
[assembly: AssemblyInformationalVersion("5.0.0")]

/// <summary>
/// Main works in the folder of its own exe: Run reads ZKEYIN.DAT and picks the management file for
/// the mode, ReadDosFile decodes the 50-byte Shift_JIS name in that file number's slot, and Move
/// copies the data. The code that comes back goes to STATUS.TXT, and anything but 0000 exits with
/// 1.
/// </summary>
static class Program
{
    const int DosFileOffset = 16 + 20 * (20 + 5 + 5 + 1 + 1 + 8 + 5 + 1);

    static int Main()
    {
        string dir = Path.GetDirectoryName(Assembly.GetEntryAssembly().Location);
        string status = Run(dir);
        File.WriteAllText(Path.Combine(dir, "STATUS.TXT"), status + "\r\n");
        return status == "0000" ? 0 : 1;
    }

    static string Run(string dir)
    {
        string[] key;
        try { key = File.ReadAllLines(Path.Combine(dir, "ZKEYIN.DAT")); }
        catch (IOException) { return "9001"; }
        if (key.Length < 4) return "9001";
        string mode = key[1].Trim();
        int no;
        if (!int.TryParse(key[3].Trim(), out no) || no < 1 || no > 20) return "9001";
        bool send = mode == "2" || mode == "4";
        string local = ReadDosFile(Path.Combine(dir, send ? "SOSNFL" : "JUSNFL"), no);
        if (string.IsNullOrEmpty(local)) return "9001";
        return Move(dir, local.Replace('\\', Path.DirectorySeparatorChar), send, mode == "3");
    }

    static string ReadDosFile(string mgr, int no)
    {
        if (!File.Exists(mgr)) return null;
        byte[] b = File.ReadAllBytes(mgr);
        int pos = DosFileOffset + 50 * (no - 1);
        if (b.Length < pos + 50) return null;
        string s = Encoding.GetEncoding("Shift_JIS").GetString(b, pos, 50);
        return s.TrimEnd('\0', ' ');
    }

    // 送信フォルダ・受信フォルダとの間でファイルを動かし、状態コードを返す
    static string Move(string dir, string local, bool send, bool rerun)
    {
        string name = Path.GetFileName(local);
        string recvDir = Path.Combine(dir, "RECV");
        string backup = Path.Combine(recvDir, "backup");
        if (send)
        {
            if (!File.Exists(local)) return "9001";
            Directory.CreateDirectory(Path.Combine(dir, "SEND"));
            File.Copy(local, Path.Combine(dir, "SEND", name), true);
            return "0000";
        }
        string src = Path.Combine(rerun ? backup : recvDir, name);
        if (!File.Exists(src)) return "2011";
        File.Copy(src, local, true);
        if (!rerun)
        {
            Directory.CreateDirectory(backup);
            File.Copy(src, Path.Combine(backup, name), true);
            File.Delete(src);
        }
        return "0000";
    }
}
