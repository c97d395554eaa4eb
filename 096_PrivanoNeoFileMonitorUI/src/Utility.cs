namespace Privano.Neo.FileMonitor.UI
{
    /// <summary>
    /// ログ出力（frmFileMonitorSettings が呼ぶ。104 の Utility と同じく業務ロジックのログへ渡す）。
    /// </summary>
    public class Utility
    {
        /// <summary>エラーメッセージを操作ログへ出力します。</summary>
        public static void PutError(string id, params string[] variables)
        {
            Privano.Neo.FileMonitor.Biz.BusinessLogics.PutError(id, variables);
        }
    }
}
