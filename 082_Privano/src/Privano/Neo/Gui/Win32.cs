// Win32：命令で開いた設定画面が結果を親のコンソールに書くための kernel32 の呼び出し。
// kernel32 の無いところ（Mono）では付けず（false）、Program は結果を書かずに終了コードを返します。
using System;
using System.Runtime.InteropServices;

namespace Privano.Neo.Gui
{
    internal static class Win32
    {
        /// <summary>親プロセスのコンソール</summary>
        internal const int ATTACH_PARENT_PROCESS = -1;

        /// <summary>親プロセスのコンソールに付けます。kernel32 が無いときは false。</summary>
        internal static bool AttachConsole(int processId)
        {
            // Only a missing DLL or a missing entry point becomes false. Any other exception
            // reaches the caller.
            try { return attachConsole(processId); }
            catch (EntryPointNotFoundException) { return false; }
            catch (DllNotFoundException) { return false; }
        }

        /// <summary>
        /// EntryPoint binds the private name to the AttachConsole export. SetLastError keeps the
        /// Win32 error code so that Marshal.GetLastWin32Error can read it after a false return.
        /// </summary>
        [DllImport("kernel32.dll", EntryPoint = "AttachConsole", SetLastError = true)]
        private static extern bool attachConsole(int processId);

        /// <summary>
        /// FreeConsole is declared directly with no wrapper, so a missing kernel32 surfaces to the
        /// caller as an exception.
        /// </summary>
        [DllImport("kernel32.dll", SetLastError = true)]
        internal static extern bool FreeConsole();
    }
}
