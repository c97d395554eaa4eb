/*
 * Builds a Flow from the command-line arguments, runs it, and returns its result as the exit code.
 */
using System;

namespace Privano.Neo.Zgn.Client
{
    /// <summary>
    /// NeoZgnClient.exe の入口：Flow に起動引数を渡して実行し、その戻り値で終わります。
    /// </summary>
    internal static class Program
    {
        [STAThread]
        private static int Main(string[] args)
        {
            return new Flow(args).Run();
        }
    }
}
