namespace Privano.Neo.Base.DataAccesses.Schema {
    using System;
    
    
    /// <summary>
    ///   ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    /// </summary>
    // このクラスは StronglyTypedResourceBuilder クラスが ResGen
    // または Visual Studio のようなツールを使用して自動生成されました。
    // メンバーを追加または削除するには、.ResX ファイルを編集して、/str オプションを指定して
    // ResGen を実行し直すか、または VS プロジェクトをビルドし直します。
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class Index {

        private static global::System.Resources.ResourceManager resourceMan;

        private static global::System.Globalization.CultureInfo resourceCulture;

        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal Index() {
        }

        /// <summary>
        ///   このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Privano.Neo.Base.DataAccesses.Schema.Index", typeof(Index).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }

        /// <summary>
        ///   厳密に型指定されたこのリソース クラスを使用して、すべてのリソース検索に対し、現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }

        /// <summary>
        ///   application-flow の名前空間を返します。
        /// </summary>
        internal static string NsAf {
            get {
                return ResourceManager.GetString("NsAf", resourceCulture);
            }
        }

        /// <summary>
        ///   application-flow-base の名前空間を返します。
        /// </summary>
        internal static string NsAfBase {
            get {
                return ResourceManager.GetString("NsAfBase", resourceCulture);
            }
        }

        /// <summary>
        ///   JX の名前空間を返します。
        /// </summary>
        internal static string NsJx {
            get {
                return ResourceManager.GetString("NsJx", resourceCulture);
            }
        }

        /// <summary>
        ///   JX の base 名前空間を返します。
        /// </summary>
        internal static string NsJxBase {
            get {
                return ResourceManager.GetString("NsJxBase", resourceCulture);
            }
        }

        /// <summary>
        ///   UserInfo設定定義用の名前空間を返します。
        /// </summary>
        internal static string NsSimple {
            get {
                return ResourceManager.GetString("NsSimple", resourceCulture);
            }
        }

        /// <summary>
        ///   標準XML定義用 http://www.w3.org/2001/XMLSchema の名前空間を返します。
        /// </summary>
        internal static string NsXs {
            get {
                return ResourceManager.GetString("NsXs", resourceCulture);
            }
        }

        /// <summary>
        ///   Xmlスキーマのインスタンス定義用 http://www.w3.org/2001/XMLSchema-instance の名前空間を返します。
        /// </summary>
        internal static string NsXsi {
            get {
                return ResourceManager.GetString("NsXsi", resourceCulture);
            }
        }

        /// <summary>
        ///   ZC の名前空間を返します。
        /// </summary>
        internal static string NsZc {
            get {
                return ResourceManager.GetString("NsZc", resourceCulture);
            }
        }

        /// <summary>
        ///   ZC の base 名前空間を返します。
        /// </summary>
        internal static string NsZcBase {
            get {
                return ResourceManager.GetString("NsZcBase", resourceCulture);
            }
        }

        /// <summary>
        ///   ApplicationFlow スキーマ文字列を返します。
        /// </summary>
        internal static string XsdApplicationFlow {
            get {
                return ResourceManager.GetString("XsdApplicationFlow", resourceCulture);
            }
        }

        /// <summary>
        ///   ApplicationFlow の base スキーマ文字列を返します。
        /// </summary>
        internal static string XsdApplicationFlowBase {
            get {
                return ResourceManager.GetString("XsdApplicationFlowBase", resourceCulture);
            }
        }

        /// <summary>
        ///   ApplicationsInformation スキーマ文字列を返します。
        /// </summary>
        internal static string XsdApplicationsInformation {
            get {
                return ResourceManager.GetString("XsdApplicationsInformation", resourceCulture);
            }
        }

        /// <summary>
        ///   ArgumentsTable スキーマ文字列を返します。
        /// </summary>
        internal static string XsdArgumentTable {
            get {
                return ResourceManager.GetString("XsdArgumentTable", resourceCulture);
            }
        }

        /// <summary>
        ///   FileInformation スキーマ文字列を返します。
        /// </summary>
        internal static string XsdFileInformation {
            get {
                return ResourceManager.GetString("XsdFileInformation", resourceCulture);
            }
        }

        /// <summary>
        ///   JXMC の base スキーマ文字列を返します。
        /// </summary>
        internal static string XsdJXMCBase {
            get {
                return ResourceManager.GetString("XsdJXMCBase", resourceCulture);
            }
        }

        /// <summary>
        ///   MultipleStartingControl スキーマ文字列を返します。
        /// </summary>
        internal static string XsdMultipleStartingControl {
            get {
                return ResourceManager.GetString("XsdMultipleStartingControl", resourceCulture);
            }
        }

        /// <summary>
        ///   ReceiveInformation スキーマ文字列を返します。
        /// </summary>
        internal static string XsdReceiveInformation {
            get {
                return ResourceManager.GetString("XsdReceiveInformation", resourceCulture);
            }
        }

        /// <summary>
        ///   UserInfoSetting スキーマ文字列を返します。
        /// </summary>
        internal static string XsdSimple {
            get {
                return ResourceManager.GetString("XsdSimple", resourceCulture);
            }
        }

        /// <summary>
        ///   TreeNodeInlineList スキーマ文字列を返します。
        /// </summary>
        internal static string XsdTreeNodeInlineList {
            get {
                return ResourceManager.GetString("XsdTreeNodeInlineList", resourceCulture);
            }
        }

        /// <summary>
        ///   UserInfo スキーマ文字列を返します。
        /// </summary>
        internal static string XsdUserInfo {
            get {
                return ResourceManager.GetString("XsdUserInfo", resourceCulture);
            }
        }

        /// <summary>
        ///   ZC の base スキーマ文字列を返します。
        /// </summary>
        internal static string XsdZCBase {
            get {
                return ResourceManager.GetString("XsdZCBase", resourceCulture);
            }
        }

        /// <summary>
        ///   ZC UserInfo スキーマ文字列を返します。
        /// </summary>
        internal static string XsdZCUserInfo {
            get {
                return ResourceManager.GetString("XsdZCUserInfo", resourceCulture);
            }
        }
    }
}
