namespace Privano.Neo.Gui.Resources {
    /// <summary>
    ///   ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスー。
    /// </summary>
    // このクラスは StronglyTypedResourceBuilder クラスが ResGen
    // または Visual Studio のようなツールを使用して自動生成されました。
    // メンバーを追加または削除するには、.ResX ファイルを編集して、/str オプションと共に
    // ResGen を実行し直すか、または VS プロジェクトをビルドし直します。
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    public class Statements {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        public Statements() {
        }
        
        /// <summary>
        ///   このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Neo.Resources.Statements", typeof(Statements).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///   厳密に型指定されたこのリソース クラスを使用して、すべての検索リソースに対し、
        ///   現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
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
        
        internal static string ConsoleExitCode {
            get {
                return ResourceManager.GetString("ConsoleExitCode", resourceCulture);
            }
        }
        
        internal static string HelpFilePath {
            get {
                return ResourceManager.GetString("HelpFilePath", resourceCulture);
            }
        }
        
        internal static string JxBox {
            get {
                return ResourceManager.GetString("JxBox", resourceCulture);
            }
        }
        
        internal static string MinDesktopLocationX {
            get {
                return ResourceManager.GetString("MinDesktopLocationX", resourceCulture);
            }
        }
        
        internal static string MinDesktopLocationY {
            get {
                return ResourceManager.GetString("MinDesktopLocationY", resourceCulture);
            }
        }
        
        internal static string MinFormSizeHeight {
            get {
                return ResourceManager.GetString("MinFormSizeHeight", resourceCulture);
            }
        }
        
        internal static string MinFormSizeWidth {
            get {
                return ResourceManager.GetString("MinFormSizeWidth", resourceCulture);
            }
        }
        
        internal static string MinOperationLogPaneHeight {
            get {
                return ResourceManager.GetString("MinOperationLogPaneHeight", resourceCulture);
            }
        }
        
        internal static string MinSchedulePaneHeight {
            get {
                return ResourceManager.GetString("MinSchedulePaneHeight", resourceCulture);
            }
        }
        
        internal static string MinTreeSizeWidth {
            get {
                return ResourceManager.GetString("MinTreeSizeWidth", resourceCulture);
            }
        }
        
        internal static string NotExistBoxReceive {
            get {
                return ResourceManager.GetString("NotExistBoxReceive", resourceCulture);
            }
        }
        
        internal static string NotExistReceiveFile {
            get {
                return ResourceManager.GetString("NotExistReceiveFile", resourceCulture);
            }
        }
        
        internal static string NotExistSendFile {
            get {
                return ResourceManager.GetString("NotExistSendFile", resourceCulture);
            }
        }
        
        internal static string NotExistUser {
            get {
                return ResourceManager.GetString("NotExistUser", resourceCulture);
            }
        }
        
        internal static string RcvBox {
            get {
                return ResourceManager.GetString("RcvBox", resourceCulture);
            }
        }
        
        internal static string ToolBarIconSize {
            get {
                return ResourceManager.GetString("ToolBarIconSize", resourceCulture);
            }
        }
    }
}
