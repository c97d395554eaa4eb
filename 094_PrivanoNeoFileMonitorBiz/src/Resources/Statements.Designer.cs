namespace Privano.Neo.FileMonitor.Biz.Resources {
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
    internal class Statements {
        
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
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Privano.Neo.FileMonitor.Biz.Resources.Statements", typeof(Statements).Assembly);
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
        
        /// <summary>
        ///   Watch と似たローカライズされた文字列を検索します。
        /// </summary>
        internal static string ClassName {
            get {
                return ResourceManager.GetString("ClassName", resourceCulture);
            }
        }
        
        /// <summary>
        ///   BOX と似たローカライズされた文字列を検索します。
        /// </summary>
        internal static string FlowBox {
            get {
                return ResourceManager.GetString("FlowBox", resourceCulture);
            }
        }
        
        /// <summary>
        ///    ディスクがフルになっており、ファイルの操作ができなくなっております。 解決するにはディスク内のファイルを削除するか、
        ///容量が大きいディスクに交換して電源を再投入してください。 と似たローカライズされた文字列を検索します。
        /// </summary>
        internal static string MessageOfDiskFull {
            get {
                return ResourceManager.GetString("MessageOfDiskFull", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Execute と似たローカライズされた文字列を検索します。
        /// </summary>
        internal static string MethodExecute {
            get {
                return ResourceManager.GetString("MethodExecute", resourceCulture);
            }
        }
        
        /// <summary>
        ///    フローにファイルがありません と似たローカライズされた文字列を検索します。
        /// </summary>
        internal static string NoFileOfFlow {
            get {
                return ResourceManager.GetString("NoFileOfFlow", resourceCulture);
            }
        }
        
        /// <summary>
        ///   ファイル監視設定 と似たローカライズされた文字列を検索します。
        /// </summary>
        internal static string TitleFileMonitorSetting {
            get {
                return ResourceManager.GetString("TitleFileMonitorSetting", resourceCulture);
            }
        }
    }
}
