// Win32（書かれたもの：最初のコミットに無かった）：命令で開いた設定画面が結果を親のコンソールに書くための kernel32 の呼び出し。
using System.Runtime.InteropServices;

namespace Privano.Neo.Gui
{
    internal static class Win32
    {
        /// <summary>親プロセスのコンソール</summary>
        internal const int ATTACH_PARENT_PROCESS = -1;

        [DllImport("kernel32.dll", SetLastError = true)]
        internal static extern bool AttachConsole(int processId);

        [DllImport("kernel32.dll", SetLastError = true)]
        internal static extern bool FreeConsole();
    }
}
