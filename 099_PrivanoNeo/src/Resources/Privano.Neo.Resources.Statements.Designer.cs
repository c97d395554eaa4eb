namespace Privano.Neo.Resources {
    /// <summary>
    ///   ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    /// </summary>
    // このクラスは StronglyTypedResourceBuilder クラスが、ResGen
    // または Visual Studio のようなツールを使用して自動生成されました。
    // メンバーを追加または削除するには、.ResX ファイルを編集して、/str オプションと共に
    // ResGen を実行し直すか、または VS プロジェクトをビルドし直します。
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    internal partial class Statements {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal Statements() {
        }
        
        /// <summary>
        ///   このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Privano.Neo.Resources.Statements", typeof(Statements).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///   既定の CurrentUICulture プロパティをオーバーライドします。
        ///   現在のスレッドの CurrentUICulture プロパティをすべてのリソースについてオーバーライドします
        ///   この厳密に型指定されたリソース クラスを使用して検索します。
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
        ///   SRECEIVE BOX のようなローカライズされた文字列を検索します。
        /// </summary>
        internal static string BoxReceiveName {
            get {
                return ResourceManager.GetString("BoxReceiveName", resourceCulture);
            }
        }
        
        /// <summary>
        ///   証明書選択 のようなローカライズされた文字列を検索します。
        /// </summary>
        internal static string CertSelectionDialogTitle {
            get {
                return ResourceManager.GetString("CertSelectionDialogTitle", resourceCulture);
            }
        }
        
        /// <summary>
        ///   JXCLIENT のようなローカライズされた文字列を検索します。
        /// </summary>
        internal static string JxcName {
            get {
                return ResourceManager.GetString("JxcName", resourceCulture);
            }
        }
        
        /// <summary>
        ///   有効な証明書が見つかりません。ICカードをリーダにセットしてください。 のようなローカライズされた文字列を検索します。
        /// </summary>
        internal static string NoSelectedCertificate {
            get {
                return ResourceManager.GetString("NoSelectedCertificate", resourceCulture);
            }
        }
    }
}
