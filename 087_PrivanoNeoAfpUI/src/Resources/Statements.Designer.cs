#pragma warning disable 1591

namespace Privano.Neo.Afp.UI.Resources {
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
                if ((resourceMan == null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Privano.Neo.Afp.UI.Resources.Statements", typeof(Statements).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///   厳密に型指定されたこのリソース クラスを使用して、すべての resource lookup リソースの 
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
        
        internal static string ConsoleExecution {
            get {
                return ResourceManager.GetString("ConsoleExecution", resourceCulture);
            }
        }
        
        internal static string ConsoleWaiting {
            get {
                return ResourceManager.GetString("ConsoleWaiting", resourceCulture);
            }
        }
        
        internal static string DialogTitleAnyApp {
            get {
                return ResourceManager.GetString("DialogTitleAnyApp", resourceCulture);
            }
        }
        
        internal static string DialogTitleJxcApp {
            get {
                return ResourceManager.GetString("DialogTitleJxcApp", resourceCulture);
            }
        }
        
        internal static string DialogTitleUserApp {
            get {
                return ResourceManager.GetString("DialogTitleUserApp", resourceCulture);
            }
        }
        
        internal static string ErrorMessageOfAnyApply {
            get {
                return ResourceManager.GetString("ErrorMessageOfAnyApply", resourceCulture);
            }
        }
        
        internal static string FlowBoxName {
            get {
                return ResourceManager.GetString("FlowBoxName", resourceCulture);
            }
        }
        
        internal static string FormatAnyAppTitle {
            get {
                return ResourceManager.GetString("FormatAnyAppTitle", resourceCulture);
            }
        }
        
        internal static string frmExecutionRestartingTitle {
            get {
                return ResourceManager.GetString("frmExecutionRestartingTitle", resourceCulture);
            }
        }
        
        internal static string frmExecutionStartingTitle {
            get {
                return ResourceManager.GetString("frmExecutionStartingTitle", resourceCulture);
            }
        }
        
        internal static string frmSettingsApplicationError {
            get {
                return ResourceManager.GetString("frmSettingsApplicationError", resourceCulture);
            }
        }
        
        internal static string HelpIndex {
            get {
                return ResourceManager.GetString("HelpIndex", resourceCulture);
            }
        }
        
        internal static string HelpIndex2 {
            get {
                return ResourceManager.GetString("HelpIndex2", resourceCulture);
            }
        }
        
        internal static string HelpIndex3 {
            get {
                return ResourceManager.GetString("HelpIndex3", resourceCulture);
            }
        }
        
        internal static string IconAbnormalEnd {
            get {
                return ResourceManager.GetString("IconAbnormalEnd", resourceCulture);
            }
        }
        
        internal static string IconCancellation {
            get {
                return ResourceManager.GetString("IconCancellation", resourceCulture);
            }
        }
        
        internal static string IconNormalEnd {
            get {
                return ResourceManager.GetString("IconNormalEnd", resourceCulture);
            }
        }
        
        internal static string IconWaiting {
            get {
                return ResourceManager.GetString("IconWaiting", resourceCulture);
            }
        }
        
        internal static string MessageOfCancelWhenValuesAreChanged {
            get {
                return ResourceManager.GetString("MessageOfCancelWhenValuesAreChanged", resourceCulture);
            }
        }
        
        internal static string MessageOfRegisteredFileCannotSelect {
            get {
                return ResourceManager.GetString("MessageOfRegisteredFileCannotSelect", resourceCulture);
            }
        }
        
        internal static string MessageOfRegisteredFlowCannotSelect {
            get {
                return ResourceManager.GetString("MessageOfRegisteredFlowCannotSelect", resourceCulture);
            }
        }
        
        internal static string NaiAssembly {
            get {
                return ResourceManager.GetString("NaiAssembly", resourceCulture);
            }
        }
        
        internal static string ReceiveBoxName {
            get {
                return ResourceManager.GetString("ReceiveBoxName", resourceCulture);
            }
        }
        
        internal static string ReceiveTypeValueAll {
            get {
                return ResourceManager.GetString("ReceiveTypeValueAll", resourceCulture);
            }
        }
        
        internal static string ReceiveTypeValueRestart {
            get {
                return ResourceManager.GetString("ReceiveTypeValueRestart", resourceCulture);
            }
        }
        
        internal static string ReceiveTypeValueSpecified {
            get {
                return ResourceManager.GetString("ReceiveTypeValueSpecified", resourceCulture);
            }
        }
        
        internal static string ReceiveTypeValueStart {
            get {
                return ResourceManager.GetString("ReceiveTypeValueStart", resourceCulture);
            }
        }
        
        internal static string SearchAnySettingPathFilter {
            get {
                return ResourceManager.GetString("SearchAnySettingPathFilter", resourceCulture);
            }
        }
        
        internal static string SearchInputOutputPathFilter {
            get {
                return ResourceManager.GetString("SearchInputOutputPathFilter", resourceCulture);
            }
        }
        
        internal static string SearchProgramPathFilter {
            get {
                return ResourceManager.GetString("SearchProgramPathFilter", resourceCulture);
            }
        }
        
        internal static string VariableMessageOfFile {
            get {
                return ResourceManager.GetString("VariableMessageOfFile", resourceCulture);
            }
        }
        
        internal static string VariableMessageOfUser {
            get {
                return ResourceManager.GetString("VariableMessageOfUser", resourceCulture);
            }
        }
        
        internal static string WarningMessageOfAnyApply {
            get {
                return ResourceManager.GetString("WarningMessageOfAnyApply", resourceCulture);
            }
        }
    }
}
#pragma warning restore 1591
