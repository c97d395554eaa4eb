namespace Privano.Neo.JxClient.Components.CI {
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
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Privano.Neo.JxClient.Components.CI.Index", typeof(Index).Assembly);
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
        
        /// <summary>
        ///   &lt;Remarks&gt;
        ///コマンド引数で指定されたファイルパスの行数が上限数を超過した場合、削除する文字列に類似しているローカライズされた文字列を検索します。
        ///&lt;/Remarks&gt; に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string DefaultDelimination {
            get {
                return ResourceManager.GetString("DefaultDelimination", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Execute に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Execute {
            get {
                return ResourceManager.GetString("Execute", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Log に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Log {
            get {
                return ResourceManager.GetString("Log", resourceCulture);
            }
        }
        
        /// <summary>
        ///   
        ///		&lt;Remarks&gt;
        ///ファイルが存在しないなどの理由で、送受信情報の出力を行わなった場合は、送受信情報は出力されません。
        ///		&lt;/Remarks&gt; に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string None {
            get {
                return ResourceManager.GetString("None", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Operation に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Operation {
            get {
                return ResourceManager.GetString("Operation", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Receive に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string Receive {
            get {
                return ResourceManager.GetString("Receive", resourceCulture);
            }
        }
        
        /// <summary>
        ///   削除する文字列 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string SettingNameForDelimination {
            get {
                return ResourceManager.GetString("SettingNameForDelimination", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Element に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string XElement {
            get {
                return ResourceManager.GetString("XElement", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Encoding に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string XEncoding {
            get {
                return ResourceManager.GetString("XEncoding", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Receive Section に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string XReceiveSection {
            get {
                return ResourceManager.GetString("XReceiveSection", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Root に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string XRoot {
            get {
                return ResourceManager.GetString("XRoot", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Version に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string XVersion {
            get {
                return ResourceManager.GetString("XVersion", resourceCulture);
            }
        }
    }
}
