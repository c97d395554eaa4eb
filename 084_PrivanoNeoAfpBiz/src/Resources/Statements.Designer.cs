namespace Privano.Neo.Afp.Biz.Resources {
    // 這個類別是自動產生的，是利用 StronglyTypedResourceBuilder
    // 類別透過像是 ResGen 這類的工具建立的。
    // 若要加入或移除成員，請編輯您的 .ResX 檔，然後重新執行 ResGen
    // (利用 /str 選項)，或重建您的 VS 專案。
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
        ///   傳回這個類別使用的快取的 ResourceManager 執行個體。
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Privano.Neo.Afp.Biz.Resources.Statements", typeof(Statements).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///   覆寫目前執行緒的 CurrentUICulture 屬性，對象
        ///   所有使用這個強類型資源類別的資源查閱。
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
        
        internal static string FileParameterBoxValue {
            get {
                return ResourceManager.GetString("FileParameterBoxValue", resourceCulture);
            }
        }
        
        internal static string IndexOfFileWatch {
            get {
                return ResourceManager.GetString("IndexOfFileWatch", resourceCulture);
            }
        }
        
        internal static string IndexOfJxcBox {
            get {
                return ResourceManager.GetString("IndexOfJxcBox", resourceCulture);
            }
        }
        
        internal static string IndexOfJxcBoxError {
            get {
                return ResourceManager.GetString("IndexOfJxcBoxError", resourceCulture);
            }
        }
        
        internal static string IndexOfJxcReceive {
            get {
                return ResourceManager.GetString("IndexOfJxcReceive", resourceCulture);
            }
        }
        
        internal static string IndexOfJxcReceiveError {
            get {
                return ResourceManager.GetString("IndexOfJxcReceiveError", resourceCulture);
            }
        }
        
        internal static string IndexOfJxcSend {
            get {
                return ResourceManager.GetString("IndexOfJxcSend", resourceCulture);
            }
        }
        
        internal static string IndexOfJxcSendError {
            get {
                return ResourceManager.GetString("IndexOfJxcSendError", resourceCulture);
            }
        }
        
        internal static string IndexOfJxcUser {
            get {
                return ResourceManager.GetString("IndexOfJxcUser", resourceCulture);
            }
        }
        
        internal static string IndexOfNoFile {
            get {
                return ResourceManager.GetString("IndexOfNoFile", resourceCulture);
            }
        }
        
        internal static string IndexOfNoFileError {
            get {
                return ResourceManager.GetString("IndexOfNoFileError", resourceCulture);
            }
        }
        
        internal static string IndexOfNoUser {
            get {
                return ResourceManager.GetString("IndexOfNoUser", resourceCulture);
            }
        }
        
        internal static string IndexOfRoot {
            get {
                return ResourceManager.GetString("IndexOfRoot", resourceCulture);
            }
        }
        
        internal static string IndexOfSchedule {
            get {
                return ResourceManager.GetString("IndexOfSchedule", resourceCulture);
            }
        }
        
        internal static string IndexOfZgnReceive {
            get {
                return ResourceManager.GetString("IndexOfZgnReceive", resourceCulture);
            }
        }
        
        internal static string IndexOfZgnReceiveError {
            get {
                return ResourceManager.GetString("IndexOfZgnReceiveError", resourceCulture);
            }
        }
        
        internal static string IndexOfZgnSend {
            get {
                return ResourceManager.GetString("IndexOfZgnSend", resourceCulture);
            }
        }
        
        internal static string IndexOfZgnSendError {
            get {
                return ResourceManager.GetString("IndexOfZgnSendError", resourceCulture);
            }
        }
        
        internal static string IndexOfZgnUser {
            get {
                return ResourceManager.GetString("IndexOfZgnUser", resourceCulture);
            }
        }
        
        internal static string JxBox {
            get {
                return ResourceManager.GetString("JxBox", resourceCulture);
            }
        }
        
        internal static string MessageNoSettingFile {
            get {
                return ResourceManager.GetString("MessageNoSettingFile", resourceCulture);
            }
        }
        
        internal static string NoUser {
            get {
                return ResourceManager.GetString("NoUser", resourceCulture);
            }
        }
        
        internal static string OrderOfBox {
            get {
                return ResourceManager.GetString("OrderOfBox", resourceCulture);
            }
        }
        
        internal static string OrderOfFileWatch {
            get {
                return ResourceManager.GetString("OrderOfFileWatch", resourceCulture);
            }
        }
        
        internal static string OrderOfNoFile {
            get {
                return ResourceManager.GetString("OrderOfNoFile", resourceCulture);
            }
        }
        
        internal static string OrderOfNoUser {
            get {
                return ResourceManager.GetString("OrderOfNoUser", resourceCulture);
            }
        }
        
        internal static string OrderOfReceive {
            get {
                return ResourceManager.GetString("OrderOfReceive", resourceCulture);
            }
        }
        
        internal static string OrderOfRoot {
            get {
                return ResourceManager.GetString("OrderOfRoot", resourceCulture);
            }
        }
        
        internal static string OrderOfSchedule {
            get {
                return ResourceManager.GetString("OrderOfSchedule", resourceCulture);
            }
        }
        
        internal static string OrderOfSend {
            get {
                return ResourceManager.GetString("OrderOfSend", resourceCulture);
            }
        }
        
        internal static string OrderOfUser {
            get {
                return ResourceManager.GetString("OrderOfUser", resourceCulture);
            }
        }
        
        internal static string rdoAllTextJXC {
            get {
                return ResourceManager.GetString("rdoAllTextJXC", resourceCulture);
            }
        }
        
        internal static string rdoAllTextZGN {
            get {
                return ResourceManager.GetString("rdoAllTextZGN", resourceCulture);
            }
        }
        
        internal static string rdoSpecifiedTextJXC {
            get {
                return ResourceManager.GetString("rdoSpecifiedTextJXC", resourceCulture);
            }
        }
        
        internal static string rdoSpecifiedTextZGN {
            get {
                return ResourceManager.GetString("rdoSpecifiedTextZGN", resourceCulture);
            }
        }
        
        internal static string SuccessCodePattern {
            get {
                return ResourceManager.GetString("SuccessCodePattern", resourceCulture);
            }
        }
        
        internal static string TreeNodeInlineList {
            get {
                return ResourceManager.GetString("TreeNodeInlineList", resourceCulture);
            }
        }
        
        internal static string WithoutTransmission {
            get {
                return ResourceManager.GetString("WithoutTransmission", resourceCulture);
            }
        }
        
        internal static string WithReceivingTransmission {
            get {
                return ResourceManager.GetString("WithReceivingTransmission", resourceCulture);
            }
        }
        
        internal static string WithSendingTransmission {
            get {
                return ResourceManager.GetString("WithSendingTransmission", resourceCulture);
            }
        }
    }
}
