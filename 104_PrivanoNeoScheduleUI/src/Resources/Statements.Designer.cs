namespace Privano.Neo.Schedule.UI.Resources {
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
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Privano.Neo.Schedule.UI.Resources.Statements", typeof(Statements).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///   厳密に型指定されたこのリソース クラスを使用して、すべての検索リソースの現在のスレッドの CurrentUICulture
        ///   プロパティをオーバーライドします。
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
        ///   ColumnWidth_FlowName に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string ColumnWidthFlowName {
            get {
                return ResourceManager.GetString("ColumnWidthFlowName", resourceCulture);
            }
        }
        
        /// <summary>
        ///   ColumnWidth_Interval に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string ColumnWidthInterval {
            get {
                return ResourceManager.GetString("ColumnWidthInterval", resourceCulture);
            }
        }
        
        /// <summary>
        ///   ColumnWidth_prevDateTime に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string ColumnWidthPrevDateTime {
            get {
                return ResourceManager.GetString("ColumnWidthPrevDateTime", resourceCulture);
            }
        }
        
        /// <summary>
        ///   ColumnWidth_ScheduleDateTime に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string ColumnWidthScheduleDateTime {
            get {
                return ResourceManager.GetString("ColumnWidthScheduleDateTime", resourceCulture);
            }
        }
        
        /// <summary>
        ///   ColumnWidth_ScheduleName に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string ColumnWidthScheduleName {
            get {
                return ResourceManager.GetString("ColumnWidthScheduleName", resourceCulture);
            }
        }
        
        /// <summary>
        ///   ColumnWidth_Status に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string ColumnWidthStatus {
            get {
                return ResourceManager.GetString("ColumnWidthStatus", resourceCulture);
            }
        }
        
        /// <summary>
        ///   ColumnWidth_UserNeme に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string ColumnWidthUserNeme {
            get {
                return ResourceManager.GetString("ColumnWidthUserNeme", resourceCulture);
            }
        }
        
        /// <summary>
        ///   ExecutingSchedule に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string ExecutingSchedule {
            get {
                return ResourceManager.GetString("ExecutingSchedule", resourceCulture);
            }
        }
        
        /// <summary>
        ///   HelpIndex に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string HelpIndex {
            get {
                return ResourceManager.GetString("HelpIndex", resourceCulture);
            }
        }
        
        /// <summary>
        ///   _ に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string JxBox {
            get {
                return ResourceManager.GetString("JxBox", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Label_ApplicationFlowName に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string LabelApplicationFlowName {
            get {
                return ResourceManager.GetString("LabelApplicationFlowName", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Label_ChangeDateTime に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string LabelChangeDateTime {
            get {
                return ResourceManager.GetString("LabelChangeDateTime", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Label_ScheduleDateTime に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string LabelScheduleDateTime {
            get {
                return ResourceManager.GetString("LabelScheduleDateTime", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Label_ScheduleName に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string LabelScheduleName {
            get {
                return ResourceManager.GetString("LabelScheduleName", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Label_Status に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string LabelStatus {
            get {
                return ResourceManager.GetString("LabelStatus", resourceCulture);
            }
        }
        
        /// <summary>
        ///   maximizedate に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string MaxDate {
            get {
                return ResourceManager.GetString("MaxDate", resourceCulture);
            }
        }
        
        /// <summary>
        ///   _{0}が　作成されました。 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string MessageOfDataAdded {
            get {
                return ResourceManager.GetString("MessageOfDataAdded", resourceCulture);
            }
        }
        
        /// <summary>
        ///   _{0}が　変更されました。 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string MessageOfDataChanged {
            get {
                return ResourceManager.GetString("MessageOfDataChanged", resourceCulture);
            }
        }
        
        /// <summary>
        ///   MessageOfExistChangeData に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string MessageOfExistChangeData {
            get {
                return ResourceManager.GetString("MessageOfExistChangeData", resourceCulture);
            }
        }
        
        /// <summary>
        ///   MessageOfMaxListCount に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string MessageOfMaxListCount {
            get {
                return ResourceManager.GetString("MessageOfMaxListCount", resourceCulture);
            }
        }
        
        /// <summary>
        ///   設定がありません。設定で、予定を表示する単位を選択してください。 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string MessageOfNotSettingData {
            get {
                return ResourceManager.GetString("MessageOfNotSettingData", resourceCulture);
            }
        }
        
        /// <summary>
        ///   MonthlyList_{0} に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string MonthlyListFormat {
            get {
                return ResourceManager.GetString("MonthlyListFormat", resourceCulture);
            }
        }
        
        /// <summary>
        ///   NameScheduleList に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string NameScheduleList {
            get {
                return ResourceManager.GetString("NameScheduleList", resourceCulture);
            }
        }
        
        /// <summary>
        ///   NotChangeData に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string NotChangeData {
            get {
                return ResourceManager.GetString("NotChangeData", resourceCulture);
            }
        }
        
        /// <summary>
        ///   NotChangeStatus に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string NotChangeStatus {
            get {
                return ResourceManager.GetString("NotChangeStatus", resourceCulture);
            }
        }
        
        /// <summary>
        ///   NotDisplayPastSchedule に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string NotDisplayPastSchedule {
            get {
                return ResourceManager.GetString("NotDisplayPastSchedule", resourceCulture);
            }
        }
        
        /// <summary>
        ///   NotScheduleData に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string NotScheduleData {
            get {
                return ResourceManager.GetString("NotScheduleData", resourceCulture);
            }
        }
        
        /// <summary>
        ///   NotSettingData に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string NotSettingData {
            get {
                return ResourceManager.GetString("NotSettingData", resourceCulture);
            }
        }
        
        /// <summary>
        ///   StatusCancel に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string StatusCancel {
            get {
                return ResourceManager.GetString("StatusCancel", resourceCulture);
            }
        }
        
        /// <summary>
        ///   StatusChange に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string StatusChange {
            get {
                return ResourceManager.GetString("StatusChange", resourceCulture);
            }
        }
        
        /// <summary>
        ///   TitleOfChangeScheduleDateTime に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string TitleOfChangeScheduleDateTime {
            get {
                return ResourceManager.GetString("TitleOfChangeScheduleDateTime", resourceCulture);
            }
        }
        
        /// <summary>
        ///   終わりなし に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string UndecidedEnd {
            get {
                return ResourceManager.GetString("UndecidedEnd", resourceCulture);
            }
        }
        
        /// <summary>
        ///   UpdateScheduleList に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string UpdateScheduleList {
            get {
                return ResourceManager.GetString("UpdateScheduleList", resourceCulture);
            }
        }
        
        /// <summary>
        ///   109 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string XPcalScheduleLocationY {
            get {
                return ResourceManager.GetString("XPcalScheduleLocationY", resourceCulture);
            }
        }
        
        /// <summary>
        ///   3 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string XPlstMonthlyLocationY {
            get {
                return ResourceManager.GetString("XPlstMonthlyLocationY", resourceCulture);
            }
        }
        
        /// <summary>
        ///   161 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string XPlstMonthlySizeHeight {
            get {
                return ResourceManager.GetString("XPlstMonthlySizeHeight", resourceCulture);
            }
        }
        
        /// <summary>
        ///   110 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string XPlstMonthlySizeWidth {
            get {
                return ResourceManager.GetString("XPlstMonthlySizeWidth", resourceCulture);
            }
        }
        
        /// <summary>
        ///   110 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string XPrdoMonthlyLocationY {
            get {
                return ResourceManager.GetString("XPrdoMonthlyLocationY", resourceCulture);
            }
        }
        
        /// <summary>
        ///   300 に類似しているローカライズされた文字列を検索します。
        /// </summary>
        internal static string XPSpliterDistance {
            get {
                return ResourceManager.GetString("XPSpliterDistance", resourceCulture);
            }
        }
    }
}
