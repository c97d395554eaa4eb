namespace Privano.Neo.Resources {
    using System;
    
    
    /// <summary>
    ///   ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    /// </summary>
    // このクラスは StronglyTypedResourceBuilder クラスが、ResGen
    // または Visual Studio のようなツールを使用して自動生成されました。
    // メンバーを追加または削除するには、.ResX ファイルを編集して、/str オプションと共に
    // ResGen を実行し直すか、または VS プロジェクトをビルドし直します。
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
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
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Privano.Neo.Resources.Index", typeof(Index).Assembly);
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
        ///   application/zip のようなローカライズされた文字列を検索します。
        /// </summary>
        internal static string MimeTypeOfZip {
            get {
                return ResourceManager.GetString("MimeTypeOfZip", resourceCulture);
            }
        }
        
        /// <summary>
        ///   /jcommon/jslist/receive_information[@send_sid=&apos;%s&apos; and @send_eid=&apos;%s&apos; and @send_person_id=&apos;%s&apos;] のようなローカライズされた文字列を検索します。
        /// </summary>
        internal static string ReceiveInformationPath {
            get {
                return ResourceManager.GetString("ReceiveInformationPath", resourceCulture);
            }
        }
        
        /// <summary>
        ///   ResourceXsd.ReceiveInformation.xsd のようなローカライズされた文字列を検索します。
        /// </summary>
        internal static string ReceiveInformationXsd {
            get {
                return ResourceManager.GetString("ReceiveInformationXsd", resourceCulture);
            }
        }
        
        /// <summary>
        ///   x &quot;%s&quot; &quot;%s&quot; のようなローカライズされた文字列を検索します。
        /// </summary>
        internal static string UnzippingArgumentsFormat {
            get {
                return ResourceManager.GetString("UnzippingArgumentsFormat", resourceCulture);
            }
        }
        
        /// <summary>
        ///   ZipAssembly.dll のようなローカライズされた文字列を検索します。
        /// </summary>
        internal static string ZipAssembly {
            get {
                return ResourceManager.GetString("ZipAssembly", resourceCulture);
            }
        }
    }
}
