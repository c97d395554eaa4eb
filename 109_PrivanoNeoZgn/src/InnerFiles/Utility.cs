/*
 * Opens a resource embedded in the executing assembly by prefixing the given name with this
 * class's namespace, and caches the assembly and the namespace in static fields after the first
 * call.
 */
using System.Diagnostics;
using System.IO;
using System.Reflection;

namespace Privano.Neo.Zgn.InnerFiles
{
    public class Utility
    {
        private static Assembly _asm = null;
        private static string _ns = string.Empty;
        //
        public static Stream GetStream(string name)
        {
            if (_asm == null)
            {
                _asm = Assembly.GetExecutingAssembly();
            }
            if (string.IsNullOrEmpty(_ns))
            {
                // Frame 0 is GetStream itself, so "a.txt" is looked up as
                // Privano.Neo.Zgn.InnerFiles.a.txt.
                _ns = new StackTrace().GetFrame(0).GetMethod().DeclaringType.Namespace;
            }
            string c = string.Format("{0}.{1}", _ns, name);
            return _asm.GetManifestResourceStream(c);
        }
    }
}
