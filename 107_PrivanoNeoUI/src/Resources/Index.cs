/*
 * Two internal static classes give typed access to two embedded resource tables. Index returns
 * strings that name the user tree's data set and table, column types, the protocol and image
 * indexes, and Icon returns status icons. Each class builds its own ResourceManager on first use.
 * Every property looks its key up again on each read, so only the manager is kept.
 */
namespace Privano.Neo.UI.Resources
{
    /// <summary>ユーザツリーの表の名前・列の型・イメージ番号など（Resources\Index.resx）。</summary>
    internal static class Index
    {
        private static global::System.Resources.ResourceManager resourceMan;

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                // Created once on first use; the base name must match the embedded resource name
                // exactly, or lookups throw MissingManifestResourceException.
                if (resourceMan == null)
                    resourceMan = new global::System.Resources.ResourceManager("Privano.Neo.UI.Resources.Index", typeof(Index).Assembly);
                return resourceMan;
            }
        }

        /// <summary>
        /// GetString looks up the current UI culture and yields null when the key is absent, so
        /// callers can receive null.
        /// </summary>
        internal static string TreeDataSetName { get { return ResourceManager.GetString("TreeDataSetName"); } }
        internal static string TreeDataTableName { get { return ResourceManager.GetString("TreeDataTableName"); } }
        internal static string DataTypeInt { get { return ResourceManager.GetString("DataTypeInt"); } }
        internal static string DataTypeString { get { return ResourceManager.GetString("DataTypeString"); } }
        internal static string ProtocolName { get { return ResourceManager.GetString("ProtocolName"); } }
        internal static string ImageIndexUser { get { return ResourceManager.GetString("ImageIndexUser"); } }
        internal static string ImageIndexSendFile { get { return ResourceManager.GetString("ImageIndexSendFile"); } }
        internal static string ImageIndexReceiveFile { get { return ResourceManager.GetString("ImageIndexReceiveFile"); } }
        internal static string NoFileOfFlow { get { return ResourceManager.GetString("NoFileOfFlow"); } }
    }

    /// <summary>次回予約画面の状態アイコン（Resources\Icon.resx、空白の代わり）。</summary>
    internal static class Icon
    {
        private static global::System.Resources.ResourceManager resourceMan;

        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                // Follows the same pattern as Index with its own base name, so the two tables
                // never share a manager.
                if (resourceMan == null)
                    resourceMan = new global::System.Resources.ResourceManager("Privano.Neo.UI.Resources.Icon", typeof(Icon).Assembly);
                return resourceMan;
            }
        }

        /// <summary>
        /// GetObject's result is cast directly, so a stored object of another type would throw
        /// InvalidCastException on read.
        /// </summary>
        internal static global::System.Drawing.Icon ST10 { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("ST10"); } }
        internal static global::System.Drawing.Icon cancel { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("cancel"); } }
        internal static global::System.Drawing.Icon wait { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("wait"); } }
        internal static global::System.Drawing.Icon success { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("success"); } }
        internal static global::System.Drawing.Icon failure { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("failure"); } }
    }
}
