/*
 * Looks up embedded resource streams with this class's namespace as the prefix, caching the
 * assembly and namespace, and reads named strings through Index.ResourceManager.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.Reflection;

namespace Privano.Neo.Zgn.Resx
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
                // Frame 0 is GetStream itself, so the name "a.txt" becomes
                // Privano.Neo.Zgn.Resx.a.txt.
                _ns = new StackTrace().GetFrame(0).GetMethod().DeclaringType.Namespace;
            }
            string c = string.Format("{0}.{1}", _ns, name);
            return _asm.GetManifestResourceStream(c);
        }
        public static string GetString(string name)
        {
            return Index.ResourceManager.GetString(name);
        }
    }
}
