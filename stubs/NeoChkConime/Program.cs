// Stand-in for NeoChkConime.exe: Neo.exe (082 frmMain.conimeExecute) runs it at start and ends itself on any exit code but 0.
// The original checks the Windows console IME; there is none here, so there is nothing in its way: it answers 0.
namespace NeoChkConime
{
    internal static class Program
    {
        private static int Main()
        {
            return 0;
        }
    }
}
