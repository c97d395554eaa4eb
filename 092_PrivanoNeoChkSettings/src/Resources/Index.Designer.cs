namespace Privano.Neo.ChkSettings.Resources {
    using System;
    
    
    /// <summary>
    ///   ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    /// </summary>
    // このクラスは StronglyTypedResourceBuilder クラスが ResGen
    // または Visual Studio のようなツールを使用して自動生成されました。
    // メンバーを追加または削除するには、.ResX ファイルを編集して、/str オプションと共に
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
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Privano.Neo.ChkSettings.Resources.Index", typeof(Index).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///   厳密に型指定されたこのリソース クラスを使用して、すべての検索リソースの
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
        
        internal static string ErrorLogOutput {
            get {
                return ResourceManager.GetString("ErrorLogOutput", resourceCulture);
            }
        }
        
        internal static string HelpFilePath {
            get {
                return ResourceManager.GetString("HelpFilePath", resourceCulture);
            }
        }
        
        internal static string NaiAssembly {
            get {
                return ResourceManager.GetString("NaiAssembly", resourceCulture);
            }
        }
        
        /// <summary>
        ///   終了コード に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string ShowExitCode {
            get {
                return ResourceManager.GetString("ShowExitCode", resourceCulture);
            }
        }
        
        /// <summary>
        ///   EMS に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string ShowNameEms {
            get {
                return ResourceManager.GetString("ShowNameEms", resourceCulture);
            }
        }
        
        /// <summary>
        ///   フォルダ監視 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string ShowNameFileMonitor {
            get {
                return ResourceManager.GetString("ShowNameFileMonitor", resourceCulture);
            }
        }
        
        /// <summary>
        ///   FLOW定義 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string ShowNameFlow {
            get {
                return ResourceManager.GetString("ShowNameFlow", resourceCulture);
            }
        }
        
        /// <summary>
        ///   JXC(Jx) に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string ShowNameJxc {
            get {
                return ResourceManager.GetString("ShowNameJxc", resourceCulture);
            }
        }
        
        /// <summary>
        ///   スケジュール に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string ShowNameSchedule {
            get {
                return ResourceManager.GetString("ShowNameSchedule", resourceCulture);
            }
        }
        
        /// <summary>
        ///   ZGN に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string ShowNameZgn {
            get {
                return ResourceManager.GetString("ShowNameZgn", resourceCulture);
            }
        }
    }
}
