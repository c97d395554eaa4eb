// Any_Tran.exe の代わり（外部の変換プログラムは手に入らないため、stubs に置く簡単な代用品）。
// 088 Launcher の呼び方: Any_Tran.exe [パラメータ...] "マップ" "入力" "出力" "ログ"
// マップは 1 行に 1 つの置き換え「変換前=変換後」（# で始まる行は注釈）。入力を Shift_JIS で読み、
// 各行に置き換えを順に当てて出力に Shift_JIS で書きます。失敗したときはログに理由を書き、終了コード 1。
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

namespace AnyTran
{
    internal static class Program
    {
        private static int Main(string[] args)
        {
            if (args.Length < 4)
            {
                Console.Error.WriteLine("usage: Any_Tran.exe [options] map in out log");
                return 1;
            }
            int n = args.Length;
            string map = args[n - 4], input = args[n - 3], output = args[n - 2], log = args[n - 1];
            Encoding sjis = Encoding.GetEncoding("Shift_JIS");
            try
            {
                List<KeyValuePair<string, string>> rules = new List<KeyValuePair<string, string>>();
                foreach (string line in File.ReadAllLines(map, sjis))
                {
                    if (line.Length == 0 || line.StartsWith("#")) continue;
                    int eq = line.IndexOf('=');
                    if (eq <= 0) throw new FormatException("map line: " + line);
                    rules.Add(new KeyValuePair<string, string>(line.Substring(0, eq), line.Substring(eq + 1)));
                }
                StringBuilder result = new StringBuilder();
                foreach (string line in File.ReadAllLines(input, sjis))
                {
                    string converted = line;
                    foreach (KeyValuePair<string, string> rule in rules) converted = converted.Replace(rule.Key, rule.Value);
                    result.Append(converted).Append("\r\n");
                }
                File.WriteAllText(output, result.ToString(), sjis);
                return 0;
            }
            catch (Exception ex)
            {
                try { File.AppendAllText(log, ex.Message + Environment.NewLine, sjis); } catch (Exception) { }
                return 1;
            }
        }
    }
}
