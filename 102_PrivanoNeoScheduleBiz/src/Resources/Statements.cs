/*
 * Gives typed, read-only access to the localized strings of the
 * Privano.Neo.Schedule.Biz.Resources.Statements resource set embedded in this assembly. The
 * ResourceManager property builds one manager on first use and keeps it in a static field, and
 * every string property calls GetString on it with a key equal to its own name and the culture
 * held in Culture. Setting Culture changes the lookup for all properties at once; while it stays
 * null, ResourceManager falls back to the current thread's UI culture.
 */
namespace Privano.Neo.Schedule.Biz.Resources {
    /// <summary>
    ///   ローカライズされた文字列などを検索するための、厳密に型指定されたリソース クラスです。
    /// </summary>
    // このクラスは ResGen または Visual Studio のようなツールを使用して StronglyTypedResourceBuilder
    // クラスによって自動的に生成されました。
    // メンバーを追加または削除するには、.ResX ファイルを編集して、/str オプションと共に
    // ResGen を実行し直すか、または VS プロジェクトをビルドし直します。
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class Statements {
        
        /// <summary>
        /// Cached manager shared by all properties; null until the ResourceManager getter first
        /// runs.
        /// </summary>
        private static global::System.Resources.ResourceManager resourceMan;
        
        /// <summary>
        /// Culture passed to every GetString call; it starts null.
        /// </summary>
        private static global::System.Globalization.CultureInfo resourceCulture;

        /// <summary>
        /// The constructor is internal and empty; every member is static, so no instance is needed
        /// to read a string.
        /// </summary>
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal Statements() {
        }
        
        /// <summary>
        ///   このクラスで使用されるキャッシュされた ResourceManager インスタンスを返します。
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                // There is no lock around this check, so concurrent first reads may each build a
                // manager; the last assignment is kept, and every one built is equivalent.
                if (object.ReferenceEquals(resourceMan, null)) {
                    // The base name must match the embedded resource name; a mismatch shows up
                    // only when a lookup throws MissingManifestResourceException.
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("Privano.Neo.Schedule.Biz.Resources.Statements", typeof(Statements).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///   厳密に型指定されたこのリソース クラスを使用して、すべての resource lookup の
        ///   現在のスレッドの CurrentUICulture プロパティをオーバーライドします。
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                // The field is static, so a new value affects every later lookup in the process,
                // on all threads.
                resourceCulture = value;
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\Cancel.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string Cancel {
            get {
                // GetString returns null when the key is absent from the culture and all its
                // fallbacks, so a missing key gives null rather than an exception.
                return ResourceManager.GetString("Cancel", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\Daily.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string Daily {
            get {
                // The key "Daily" is the same text as INTERVAL_DAILY, the value SettingEntities
                // stores in its interval column.
                return ResourceManager.GetString("Daily", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\Date.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string Date {
            get {
                // The key "Date" is the same text as INTERVAL_DATE in SettingEntities.
                return ResourceManager.GetString("Date", resourceCulture);
            }
        }
        
        /// <summary>
        ///   &lt;resx:include href=&quot;Common\DateRange.xml&quot; /&gt; に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string DateRange {
            get {
                return ResourceManager.GetString("DateRange", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\DefaultDate.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string DefaultDate {
            get {
                // The resource comes back as text; any parsing into a DateTime is left to the
                // caller.
                return ResourceManager.GetString("DefaultDate", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\EndMonth.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string EndMonth {
            get {
                // The key "EndMonth" is the same text as INTERVAL_ENDMONTH in SettingEntities.
                return ResourceManager.GetString("EndMonth", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\ExecutedSchedule.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string ExecutedSchedule {
            get {
                return ResourceManager.GetString("ExecutedSchedule", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\ExecutePeriodCheck1.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string ExecutePeriodCheck1 {
            get {
                // ExecutePeriodCheck1 and ExecutePeriodCheck2 are separate keys, each looked up on
                // its own; neither property combines them.
                return ResourceManager.GetString("ExecutePeriodCheck1", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\ExecutePeriodCheck2.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string ExecutePeriodCheck2 {
            get {
                return ResourceManager.GetString("ExecutePeriodCheck2", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\Executing.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string Executing {
            get {
                return ResourceManager.GetString("Executing", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\ExecutingSchedule.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string ExecutingSchedule {
            get {
                return ResourceManager.GetString("ExecutingSchedule", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\Failure.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string Failure {
            get {
                // Failure and Success are independent keys; nothing here ties one to the other.
                return ResourceManager.GetString("Failure", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\FlowBox.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string FlowBox {
            get {
                return ResourceManager.GetString("FlowBox", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\MaxDate.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string MaxDate {
            get {
                // Returned as a string like every entry here; a caller that needs a date must
                // convert it.
                return ResourceManager.GetString("MaxDate", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\MaxInterval.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string MaxInterval {
            get {
                // Returned as text, not a number; any numeric use needs a conversion by the
                // caller.
                return ResourceManager.GetString("MaxInterval", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\MessageOfDiskFull.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string MessageOfDiskFull {
            get {
                return ResourceManager.GetString("MessageOfDiskFull", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\MessageOfNotSettingData.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string MessageOfNotSettingData {
            get {
                return ResourceManager.GetString("MessageOfNotSettingData", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\Monthly.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string Monthly {
            get {
                // The key "Monthly" is the same text as INTERVAL_MONTHLY in SettingEntities.
                return ResourceManager.GetString("Monthly", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\NextScheduleEncoding.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string NextScheduleEncoding {
            get {
                // Only the resource text is returned; nothing in this property applies an encoding
                // or reads a file.
                return ResourceManager.GetString("NextScheduleEncoding", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\NoFileOfFlow.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string NoFileOfFlow {
            get {
                return ResourceManager.GetString("NoFileOfFlow", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\NoSettingData.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string NoSettingData {
            get {
                return ResourceManager.GetString("NoSettingData", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\NotChangeStatus.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string NotChangeStatus {
            get {
                return ResourceManager.GetString("NotChangeStatus", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\NotGetScheduleDateTime.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string NotGetScheduleDateTime {
            get {
                return ResourceManager.GetString("NotGetScheduleDateTime", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\SameTimeNotExecute.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string SameTimeNotExecute {
            get {
                return ResourceManager.GetString("SameTimeNotExecute", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\SettingDataUpdate.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string SettingDataUpdate {
            get {
                return ResourceManager.GetString("SettingDataUpdate", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\Success.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string Success {
            get {
                return ResourceManager.GetString("Success", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\TitleChangeStatus.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string TitleChangeStatus {
            get {
                // The returned string is not cached by the property, so each read goes back to the
                // ResourceManager with the current Culture.
                return ResourceManager.GetString("TitleChangeStatus", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\TitleScheduleSetting.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string TitleScheduleSetting {
            get {
                // Follows the same lookup as TitleChangeStatus, using its own key name.
                return ResourceManager.GetString("TitleScheduleSetting", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\Undecided.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string Undecided {
            get {
                // Key "Undecided"; like the others, a missing entry yields null.
                return ResourceManager.GetString("Undecided", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\UnExecute.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string UnExecute {
            get {
                // The key keeps the capital E of UnExecute; ResourceManager compares names
                // case-sensitively unless IgnoreCase is set, and nothing here sets it.
                return ResourceManager.GetString("UnExecute", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\UpdateScheduleList.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string UpdateScheduleList {
            get {
                return ResourceManager.GetString("UpdateScheduleList", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\Wait.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string Wait {
            get {
                // Key "Wait"; the lookup uses resourceCulture like every other property.
                return ResourceManager.GetString("Wait", resourceCulture);
            }
        }
        
        /// <summary>
        ///   <resx:include href="..\Common\Weekly.xml" /> に類似したローカライズされた文字列を検索します。
        /// </summary>
        internal static string Weekly {
            get {
                // The key "Weekly" is the same text as INTERVAL_WEEKLY, which
                // SettingEntities.ExecutionWeek compares against to show the weekday panel.
                return ResourceManager.GetString("Weekly", resourceCulture);
            }
        }
    }
}
