/*
 * Gives the UI base strings from an embedded resource table, through a ResourceManager created on
 * first access and reused afterwards.
 */
namespace Privano.Neo.UI.Resources
{
    /// <summary>画面基底の文言（Resources\Statements.resx）。</summary>
    internal static class Statements
    {
        private static global::System.Resources.ResourceManager resourceMan;

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                // Lookups pass no culture, so the current UI culture picks the resource, and a
                // missing key returns null.
                if (resourceMan == null)
                    resourceMan = new global::System.Resources.ResourceManager("Privano.Neo.UI.Resources.Statements", typeof(Statements).Assembly);
                return resourceMan;
            }
        }

        /// <summary>Utilitiy.SetHelp が読むヘルプ索引（DataSet の XML：Contents / Topics）の埋め込み名。</summary>
        internal static string HelpIndex { get { return ResourceManager.GetString("HelpIndex"); } }
    }
}
