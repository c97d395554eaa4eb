namespace Privano.Neo.Afp.Resources {
    /// <summary>
    ///   ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    /// </summary>
    // このクラスは StronglyTypedResourceBuilder by the System.Resources.Tools がクラスを作成しました。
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
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Privano.Neo.Afp.Resources.Statements", typeof(Statements).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///   すべてのリソース参照に対し、現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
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
        
        internal static string ExclusionCause1 {
            get {
                return ResourceManager.GetString("ExclusionCause1", resourceCulture);
            }
        }
        
        internal static string ExclusionControlFilename {
            get {
                return ResourceManager.GetString("ExclusionControlFilename", resourceCulture);
            }
        }
        
        internal static string ExclusionControlPath {
            get {
                return ResourceManager.GetString("ExclusionControlPath", resourceCulture);
            }
        }
        
        internal static string FileParameterBoxValue {
            get {
                return ResourceManager.GetString("FileParameterBoxValue", resourceCulture);
            }
        }
        
        internal static string Help {
            get {
                return ResourceManager.GetString("Help", resourceCulture);
            }
        }
        
        internal static string LicenseCode0 {
            get {
                return ResourceManager.GetString("LicenseCode0", resourceCulture);
            }
        }
        
        internal static string LicenseCode1 {
            get {
                return ResourceManager.GetString("LicenseCode1", resourceCulture);
            }
        }
        
        internal static string LicenseCode2 {
            get {
                return ResourceManager.GetString("LicenseCode2", resourceCulture);
            }
        }
        
        internal static string LicenseCode3 {
            get {
                return ResourceManager.GetString("LicenseCode3", resourceCulture);
            }
        }
        
        internal static string LicenseCode4 {
            get {
                return ResourceManager.GetString("LicenseCode4", resourceCulture);
            }
        }
        
        internal static string LicenseCode5 {
            get {
                return ResourceManager.GetString("LicenseCode5", resourceCulture);
            }
        }
        
        internal static string LicenseCode6 {
            get {
                return ResourceManager.GetString("LicenseCode6", resourceCulture);
            }
        }
        
        internal static string LicenseCode7 {
            get {
                return ResourceManager.GetString("LicenseCode7", resourceCulture);
            }
        }
        
        internal static string LicenseCode8 {
            get {
                return ResourceManager.GetString("LicenseCode8", resourceCulture);
            }
        }
        
        internal static string LicenseCode9 {
            get {
                return ResourceManager.GetString("LicenseCode9", resourceCulture);
            }
        }
        
        internal static string RexExclusiveControl {
            get {
                return ResourceManager.GetString("RexExclusiveControl", resourceCulture);
            }
        }
        
        internal static string RexMode {
            get {
                return ResourceManager.GetString("RexMode", resourceCulture);
            }
        }
        
        internal static string RexOnOff {
            get {
                return ResourceManager.GetString("RexOnOff", resourceCulture);
            }
        }
        
        internal static string RexProtocol {
            get {
                return ResourceManager.GetString("RexProtocol", resourceCulture);
            }
        }
        
        internal static string RexReceiveType {
            get {
                return ResourceManager.GetString("RexReceiveType", resourceCulture);
            }
        }
        
        internal static string RexSendOrReceive {
            get {
                return ResourceManager.GetString("RexSendOrReceive", resourceCulture);
            }
        }
        
        internal static string RexStarter {
            get {
                return ResourceManager.GetString("RexStarter", resourceCulture);
            }
        }
    }
}
