namespace Privano.Neo.JxClient.Resources {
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
    internal class StringTableMultiLanguage {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal StringTableMultiLanguage() {
        }
        
        /// <summary>
        ///   このクラスで使用されているキャッシュされた ResourceManager インスタンスを返します。
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Privano.Neo.JxClient.Resources.StringTableMultiLanguage", typeof(StringTableMultiLanguage).Assembly);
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
        ///   ファイルを使用した標準エンド通知に表示する受信用標準エンドファイル名 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string ConsoleExecutionReceiveFileName {
            get {
                return ResourceManager.GetString("ConsoleExecutionReceiveFileName", resourceCulture);
            }
        }
        
        /// <summary>
        ///   ファイルを使用した標準エンド通知に表示する送信用標準エンドファイル名 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string ConsoleExecutionSendFileName {
            get {
                return ResourceManager.GetString("ConsoleExecutionSendFileName", resourceCulture);
            }
        }
        
        /// <summary>
        ///   実行結果の標準エンドファイル名 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string ConsoleResultFileName {
            get {
                return ResourceManager.GetString("ConsoleResultFileName", resourceCulture);
            }
        }
        
        /// <summary>
        ///   処理中標準エンドファイル名 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string ConsoleWaitingReceiveFileName {
            get {
                return ResourceManager.GetString("ConsoleWaitingReceiveFileName", resourceCulture);
            }
        }
        
        /// <summary>
        ///   処理開始要求標準エンドファイル名 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string ConsoleWaitingSendFileName {
            get {
                return ResourceManager.GetString("ConsoleWaitingSendFileName", resourceCulture);
            }
        }
        
        /// <summary>
        ///   ヘルプの目次ファイル名 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string HelpContentsFileName {
            get {
                return ResourceManager.GetString("HelpContentsFileName", resourceCulture);
            }
        }
        
        /// <summary>
        ///   メソッド開始メッセージに表示するプロトコル名 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string ProtocolName {
            get {
                return ResourceManager.GetString("ProtocolName", resourceCulture);
            }
        }
        
        /// <summary>
        ///   キャンセルによるエンド通知画面に表示する処理結果情報画面のキャンセル終了ボタンの表示名称 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string ResultTitleIsCancel {
            get {
                return ResourceManager.GetString("ResultTitleIsCancel", resourceCulture);
            }
        }
        
        /// <summary>
        ///   キャンセル以外によるエンド通知画面に表示する処理結果表示名称 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string ResultTitleIsResult {
            get {
                return ResourceManager.GetString("ResultTitleIsResult", resourceCulture);
            }
        }
        
        /// <summary>
        ///   送受信結果画面に表示する送受信区分（連続受信） に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string SendOrReceiveValueIsContinuousReceive {
            get {
                return ResourceManager.GetString("SendOrReceiveValueIsContinuousReceive", resourceCulture);
            }
        }
        
        /// <summary>
        ///   送受信結果画面に表示する送受信区分（受信） に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string SendOrReceiveValueIsReceive {
            get {
                return ResourceManager.GetString("SendOrReceiveValueIsReceive", resourceCulture);
            }
        }
        
        /// <summary>
        ///   送受信結果画面に表示する送受信区分（送信） に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string SendOrReceiveValueIsSend {
            get {
                return ResourceManager.GetString("SendOrReceiveValueIsSend", resourceCulture);
            }
        }
        
        /// <summary>
        ///   戻りコードが0以外及び連続受信エラーの送受信結果画面に表示する指定文字列 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string StatusValueIsAbnormal {
            get {
                return ResourceManager.GetString("StatusValueIsAbnormal", resourceCulture);
            }
        }
        
        /// <summary>
        ///   戻りコードがキャンセルと一緒に使用する送受信結果画面に表示する処理状態（キャンセル） に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string StatusValueIsCancel {
            get {
                return ResourceManager.GetString("StatusValueIsCancel", resourceCulture);
            }
        }
        
        /// <summary>
        ///   戻りコードが0の送受信結果画面に表示する処理状態（正常） に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string StatusValueIsNormal {
            get {
                return ResourceManager.GetString("StatusValueIsNormal", resourceCulture);
            }
        }
    }
}
