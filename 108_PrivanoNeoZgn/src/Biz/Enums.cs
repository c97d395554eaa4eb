namespace Privano.Neo.Zgn.Biz
{
    // 全銀設定ロジックの列挙（Biz が使う）。

    /// <summary>設定処理の終了コード。</summary>
    public enum ExitCodeValues { Normality = 0, ArgumentError = 1, FileNotFound = 2, IOError = 3 }

    /// <summary>プロキシの使い方（設定ファイルの ProxyMode / ProxyType の値）。</summary>
    public enum ProxyModeValues { NONE, DEFAULT, PROXYSETTING, Use, Valid }

    /// <summary>SSL 検証の方式（SSLVerify / SSLCertificationType の値）。</summary>
    public enum SSLVerifyValues { SERVER, PEER, True, Use }

    /// <summary>証明書失効の確認。</summary>
    public enum SSLCheckRevocationValues { ENABLED, DISABLED }

    /// <summary>サーバー証明書の共通名の確認。</summary>
    public enum SSLCheckServerCommonNameValues { ENABLED, DISABLED }
}
