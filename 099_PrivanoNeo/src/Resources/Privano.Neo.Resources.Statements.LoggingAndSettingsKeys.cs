/*
 * Exposes named strings from the Statements resources as static read-only properties. Each getter
 * looks up the resource whose key is the property's own name on every read, using the class's
 * shared ResourceManager and resourceCulture. Nothing is cached here, so each access asks the
 * resource manager again.
 */
namespace Privano.Neo.Resources {
    // Statements.resx のうち 101 (Logging) と 105 (Settings) が読むキー（設計時生成クラスと同じ形）。
    internal partial class Statements {
        internal static string LogTypeOperation {
            get {
                // The key string repeats the property name exactly, so renaming one without the
                // other makes the getter ask for a key the resources do not hold.
                return ResourceManager.GetString("LogTypeOperation", resourceCulture);
            }
        }

        internal static string LogTypeExecute {
            get {
                return ResourceManager.GetString("LogTypeExecute", resourceCulture);
            }
        }

        internal static string FormatDateTime {
            get {
                return ResourceManager.GetString("FormatDateTime", resourceCulture);
            }
        }

        internal static string FormatFileName {
            get {
                return ResourceManager.GetString("FormatFileName", resourceCulture);
            }
        }

        internal static string XmlHeaderLog {
            get {
                return ResourceManager.GetString("XmlHeaderLog", resourceCulture);
            }
        }

        internal static string XmlHeaderScheduleChangeList {
            get {
                return ResourceManager.GetString("XmlHeaderScheduleChangeList", resourceCulture);
            }
        }

        internal static string FileNameScheduleChangeList {
            get {
                return ResourceManager.GetString("FileNameScheduleChangeList", resourceCulture);
            }
        }

        internal static string AttributeReceive {
            get {
                return ResourceManager.GetString("AttributeReceive", resourceCulture);
            }
        }

        internal static string AttributeParent {
            get {
                return ResourceManager.GetString("AttributeParent", resourceCulture);
            }
        }

        internal static string AttributeChild {
            get {
                return ResourceManager.GetString("AttributeChild", resourceCulture);
            }
        }

        internal static string ForcedDebugFolder {
            get {
                return ResourceManager.GetString("ForcedDebugFolder", resourceCulture);
            }
        }

        /// <summary>
        /// Key and property keep this spelling on both sides; the resource entry must be named the
        /// same for the lookup to match.
        /// </summary>
        internal static string ReceiveInfoStateCancelld {
            get {
                return ResourceManager.GetString("ReceiveInfoStateCancelld", resourceCulture);
            }
        }

        internal static string ReceiveInfoStateProcessd {
            get {
                return ResourceManager.GetString("ReceiveInfoStateProcessd", resourceCulture);
            }
        }

        /// <summary>
        /// Like the others, this is read through the current resourceCulture at the moment of
        /// access.
        /// </summary>
        internal static string MessageOfDiskFull {
            get {
                return ResourceManager.GetString("MessageOfDiskFull", resourceCulture);
            }
        }
    }
}
