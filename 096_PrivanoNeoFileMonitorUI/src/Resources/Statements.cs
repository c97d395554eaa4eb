/*
 * Creates one ResourceManager for this assembly's Statements resources on first use and keeps it.
 * The two properties read strings through it without passing a culture, so the current UI culture
 * chooses the text.
 */
namespace Privano.Neo.FileMonitor.UI.Resources
{
    /// <summary>フォルダ監視画面の文言（Resources\Statements.resx の鍵のうち呼び出し側が読むもの）。</summary>
    internal static class Statements
    {
        private static global::System.Resources.ResourceManager resourceMan;

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (resourceMan == null)
                    resourceMan = new global::System.Resources.ResourceManager("Privano.Neo.FileMonitor.UI.Resources.Statements", typeof(Statements).Assembly);
                return resourceMan;
            }
        }

        /// <summary>
        /// Returns null if the resource does not contain this key.
        /// </summary>
        internal static string HelpIndex { get { return ResourceManager.GetString("HelpIndex"); } }
        internal static string JxBox { get { return ResourceManager.GetString("JxBox"); } }
    }
}
