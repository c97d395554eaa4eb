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
    internal class Splash {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal Splash() {
        }
        
        /// <summary>
        ///   このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Neo.Resources.Splash", typeof(Splash).Assembly);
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
        
        internal static string StatusAutoRefresh {
            get {
                return ResourceManager.GetString("StatusAutoRefresh", resourceCulture);
            }
        }
        
        internal static string StatusConsoleIME {
            get {
                return ResourceManager.GetString("StatusConsoleIME", resourceCulture);
            }
        }
        
        internal static string StatusFileMaintenancePane {
            get {
                return ResourceManager.GetString("StatusFileMaintenancePane", resourceCulture);
            }
        }
        
        internal static string StatusLicense {
            get {
                return ResourceManager.GetString("StatusLicense", resourceCulture);
            }
        }
        
        internal static string StatusRolling {
            get {
                return ResourceManager.GetString("StatusRolling", resourceCulture);
            }
        }
        
        internal static string StatusSchedulePane {
            get {
                return ResourceManager.GetString("StatusSchedulePane", resourceCulture);
            }
        }
        
        internal static string StatusSetDesktopBounds {
            get {
                return ResourceManager.GetString("StatusSetDesktopBounds", resourceCulture);
            }
        }
        
        internal static string StatusSettingsData {
            get {
                return ResourceManager.GetString("StatusSettingsData", resourceCulture);
            }
        }
        
        internal static string StatusSystemSettings {
            get {
                return ResourceManager.GetString("StatusSystemSettings", resourceCulture);
            }
        }
        
        internal static string StatusTreeView {
            get {
                return ResourceManager.GetString("StatusTreeView", resourceCulture);
            }
        }
        
        internal static string StatusWcfService {
            get {
                return ResourceManager.GetString("StatusWcfService", resourceCulture);
            }
        }
    }
}
