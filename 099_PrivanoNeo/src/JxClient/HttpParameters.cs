/*
 * Holds the connection settings for one exchange as plain settable properties with no validation.
 * These cover the target URL, timeout, retry policy, HTTP Basic credentials, client certificate
 * options, proxy settings and several URI values. The constructor gives every property except
 * UserUri a default through InitializeParameters. UserUri stays null until assigned.
 */
using Privano.Neo;

namespace Privano.Neo.JxClient
{
    /// <summary>
    /// 送受信に必要なパラメータ
    /// </summary>
    public class HttpParameters
    {
        #region プロパティ
        /// <summary>要求先のURLを取得または設定する</summary>
        public string HostUrl { get; set; }

        /// <summary>要求のタイムアウトを取得または設定する</summary>
        public int Timeout { get; set; }

        /// <summary>送受信におけるエラー発生時のリトライの有無を取得または設定する</summary>
        public bool IsConnectionErrorRetry { get; set; }
        /// <summary>送受信におけるエラー時のリトライまでの待ち時間（ミリ秒）を取得または設定する</summary>
        public int ErrorRetryInterval { get; set; }
        /// <summary>送受信におけるエラー時の回数を取得または設定する</summary>
        public int ErrorRetryCount { get; set; }

        /// <summary>Http Basic認証の使用有無を設定する</summary>
        public bool IsHttpBasicCertification { get; set; }
        /// <summary>Http Basic認証で使用するユーザIDを取得または設定する</summary>
        public string HttpUser { get; set; }
        /// <summary>Http Basic認証で使用するパスワードを取得または設定する</summary>
        public string HttpPassword { get; set; }

        /// <summary>SSL認証の使用有無を設定する</summary>
        public bool IsSslCertification { get; set; }
        /// <summary>クライアント証明書の認証方式を取得または設定する</summary>
        public string ClientCertificateType { get; set; }
        /// <summary>SSLで使用する認証ファイルのファイル名を設定する</summary>
        public string SslCertificationFileName { get; set; }
        /// <summary>SSL認証ファイル内の PKCS#12 形式の証明書に関連付けられたパスワードを取得または設定します。</summary>
        public string SslCertificationPassword { get; set; }
        /// <summary>サーバ証明書のコモンネームを検証する</summary>
        public bool IsCompareCommonName { get; set; }
        /// <summary>クライアント証明書の失効情報を取得し、この情報で有効性を判断する</summary>
        public bool IsCheckCertificateRevocationList { get; set; }

        /// <summary>プロキシモードを取得または設定します。</summary>
        public Common.ProxyMode ProxyMode { get; set; }
        /// <summary>プロキシ設定の有効を取得または設定する</summary>
        public bool IsProxy { get; set; }
        /// <summary>プロキシサーバ名を取得または設定する</summary>
        public string ProxyServer { get; set; }
        /// <summary>プロキシサーバのユーザ名を取得または設定する</summary>
        public string ProxyUser { get; set; }
        /// <summary>プロキシサーバのパスワードを取得または設定する</summary>
        public string ProxyPassword { get; set; }

        /// <summary>自局UIを取得または設定する</summary>
        public string SelfUri { get; set; }
        /// <summary>自局提供情報UI解析仕様書URLを取得または設定する</summary>
        public string SelfSpecification { get; set; }
        /// <summary>利用者通知UIを取得または設定する</summary>
        public string UserUri { get; set; }
        /// <summary>利用者通知UI解析仕様書URLを取得または設定する</summary>
        public string UserSpecification { get; set; }
        /// <summary>地裁アドレス公開情報ダウンロード接続先解析仕様書URLを取得または設定する</summary>
        public string Comment { get; set; }
        #endregion

        /// <summary>コンストラクタ</summary>
        public HttpParameters()
        {
            Logging.DebugBegan();

            // InitializeParameters is virtual and called from the constructor. An override in a
            // derived class therefore runs before that class's own constructor body.
            InitializeParameters();
        }

        /// <summary>
        /// データを初期化する
        /// </summary>
        protected virtual void InitializeParameters()
        {
            Logging.DebugBegan();

            // All text settings start as empty strings, so readers can test for emptiness without
            // a null check, except for UserUri.
            Comment = string.Empty;
            // Retries are off by default: no retry flag, a count of zero and an interval of zero
            // milliseconds.
            ErrorRetryCount = 0;
            ErrorRetryInterval = 0;
            HostUrl = string.Empty;
            HttpPassword = string.Empty;
            HttpUser = string.Empty;
            IsCompareCommonName = false;
            IsCheckCertificateRevocationList = false;
            IsConnectionErrorRetry = false;
            // The security options all start disabled: Basic authentication, SSL client
            // certificate, common-name comparison and revocation checking stay off until set.
            IsHttpBasicCertification = false;
            IsProxy = false;
            IsSslCertification = false;
            // Proxy defaults are JLIPS mode with IsProxy false and an empty server, user and
            // password.
            ProxyMode = Common.ProxyMode.JLIPS;
            ProxyPassword = string.Empty;
            ProxyServer = string.Empty;
            ProxyUser = string.Empty;
            SelfSpecification = string.Empty;
            SelfUri = string.Empty;
            SslCertificationFileName = string.Empty;
            SslCertificationPassword = string.Empty;
            // Timeout is the only numeric setting with a non-zero default.
            Timeout = 15;
            UserSpecification = string.Empty;
            ClientCertificateType = string.Empty;
        }
    }
}
