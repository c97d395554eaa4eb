namespace Privano.Neo.FileMonitor.UI
{
    /// <summary>
    /// ログ出力（初版に無かったため frmFileMonitorSettings の呼び出しから書き起こし。104 の Utility と同じく業務ロジックのログへ渡す）。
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
