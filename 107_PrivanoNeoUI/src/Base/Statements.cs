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
                if (resourceMan == null)
                    resourceMan = new global::System.Resources.ResourceManager("Privano.Neo.UI.Resources.Statements", typeof(Statements).Assembly);
                return resourceMan;
            }
        }
    }
}
