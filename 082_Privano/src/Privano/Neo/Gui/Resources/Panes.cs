// Neo.exe の各ペインの既定値（列幅の下限・列名）と操作ログ参照画面の文言。
//呼び出し元（frmMain.ColumnWidthsAndChecks / frmOperationLogViewer / frmLicense）の読む名前だけ。
namespace Privano.Neo.Gui.Resources
{
    /// <summary>送受信状態ペインの列幅（既定）</summary>
    internal static class FileMaintenancePane
    {
        /// <summary>
        /// Widths are strings that frmMain parses with Common.TryParseInt and passes to
        /// UI.Utilitiy.SetColumnWidth along with the width measured from the content.
        /// </summary>
        internal static string StatusColumnWidth { get { return "60"; } }
        internal static string SendOrReceiveTypeColumnWidth { get { return "60"; } }
        internal static string ReceiveDateTimeColumnWidth { get { return "130"; } }
        internal static string UserColumnWidth { get { return "80"; } }
        internal static string FlowColumnWidth { get { return "80"; } }
        internal static string FileColumnWidth { get { return "80"; } }
        internal static string ProtocolColumnWidth { get { return "60"; } }
        /// <summary>
        /// This value is not passed to SetColumnWidth. frmMain applies it as a minimum for
        /// fmInputDataFileName after that column has been widened to fill the free space.
        /// </summary>
        internal static string InputDateFileNameColumnWidth { get { return "150"; } }
    }

    /// <summary>次回スケジュールペインの列幅（既定）</summary>
    internal static class NextSchedulePane
    {
        internal static string StatusColumnWidth { get { return "40"; } }
        internal static string ScheduleNameColumnWidth { get { return "100"; } }
        internal static string ScheduleDateTimeColumnWidth { get { return "130"; } }
        internal static string ScheduleIntervalColumnWidth { get { return "80"; } }
        internal static string FlowColumnWidth { get { return "80"; } }
        internal static string UserColumnWidth { get { return "80"; } }
        internal static string ExecuteDateTimeColumnWidth { get { return "130"; } }
        internal static string ExecuteResultColumnWidth { get { return "60"; } }
        /// <summary>
        /// nsPrevDateTime is the fill column of the schedule grid, and this value acts as its
        /// minimum width after the fill step.
        /// </summary>
        internal static string PrevDateTimeColumnWidth { get { return "130"; } }
    }

    /// <summary>操作ログペイン：列幅（既定）、ログの要素名（Log\Operation・Log\Execute の Log 要素）</summary>
    internal static class OperationLogPane
    {
        internal static string LogDateTimeColumnWidth { get { return "130"; } }
        /// <summary>
        /// At 24 the column is narrow enough to show only an icon-sized cell.
        /// </summary>
        internal static string StatusColumnWidth { get { return "24"; } }
        internal static string LogIDColumnWidth { get { return "70"; } }
        internal static string ScheduleDateTimeColumnWidth { get { return "130"; } }
        internal static string StarterColumnWidth { get { return "60"; } }
        /// <summary>
        /// Gives the name of the repeated element that is read as a row.
        /// </summary>
        internal static string DataMember { get { return "Log"; } }
        internal static string Columns
        {
            // There are seventeen names in one comma-separated string. A caller that splits it on
            // commas gets them in this order.
            get { return "LogDateTime,LogID,Status,Message,Guidance,RelationID,ScheduleDateTime,Starter,Protocol,User,SendOrReceive,File,Flow,Transaction,ReExecute,Extend1,Extend2"; }
        }
    }

    /// <summary>関連ログ参照画面の文言</summary>
    internal static class OperationLogViewer
    {
        /// <summary>
        /// These two properties return only caption text; nothing else in this class reads them.
        /// </summary>
        internal static string TextExtendJXC { get { return "メッセージID"; } }
        internal static string TextExtendZGN { get { return "サイクル番号"; } }
    }

}
