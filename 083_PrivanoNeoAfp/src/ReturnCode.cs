namespace Privano.Neo
{
    /// <summary>
    /// NeoAfp.exe の終了コードのうち、フローを実行しなかったとき・実行できなかったときのもの（Processor が返す）。
    /// フローを実行したときはフローの終了コード（085 ApplicationFlowReturnCodes）がそのまま終了コードになるので、
    /// 同じ意味のものは同じ値にします。
    /// </summary>
    public enum ReturnCode
    {
        /// <summary>ヘルプを表示した（実行なし）。</summary>
        NoExecutionSuccess = Afp.DataAccess.ApplicationFlowReturnCodes.EndedNormally,
        /// <summary>直近結果を消せなかった（実行は続けた）。</summary>
        Warning = Afp.DataAccess.ApplicationFlowReturnCodes.AbnormalAfterTransmission,
        /// <summary>引数・設定の誤り（実行なし）。</summary>
        NoExecutionParamError = Afp.DataAccess.ApplicationFlowReturnCodes.IllegalCommandLineArguments,
        /// <summary>実行前の異常（実行なし）。</summary>
        NoExecutionFailure = Afp.DataAccess.ApplicationFlowReturnCodes.AbnormalBeforeTransmission,
        /// <summary>ライセンスが無い（実行なし）。</summary>
        NoExecutionLicenseError = Afp.DataAccess.ApplicationFlowReturnCodes.NoLicense,
        /// <summary>想定外の異常。</summary>
        UnknownError = Common.ReturnCode.UnhandledError
    }
}
