/*
 * Exposes one user's communication settings, held in an XDocument, as bindable properties for a
 * settings screen. The constructor caches four elements: UserType, its ZenginClientType child, and
 * that child's ProxyType and SSLCertificationType children. Each stored property then reads or
 * writes the Value of a named child of one of these, so the document is the store apart from the
 * cached proxy string and the load flag. Setters write only when isDifference returns true.
 * Read-only properties supply radio-button values and Enabled, Visible or ReadOnly flags derived
 * from ProxyMode and SSLVerify. The integer getters fall back to fixed defaults when the stored
 * text does not parse.
 */
using System;
using System.Text.RegularExpressions;
using System.Linq;
using System.Xml.Linq;

namespace Privano.Neo.Zgn.Biz.Entities
{
    #region <<汎用クラス>>
    /// <summary>
    /// 利用者設定更新で扱うユーザー情報データクラスとプロパティを定義します。
    /// </summary>
    public class UserSettingEntity : Privano.Neo.Base.BusinessLogics.Entities.Entity
    {
        #region <<フィールド定義>>
        /// <summary>
        /// 利用者情報の要素です。
        /// </summary>
        private XElement _userType;

        /// <summary>
        /// 通信を行うクライアントの情報の要素です。
        /// </summary>
        private XElement _clientType;

        /// <summary>
        /// 通信を行うクライアントが代理サーバー経由で通信を行うための情報の要素です。
        /// </summary>
        private XElement _proxyType;

        /// <summary>
        /// 通信を行うクライアントでＳＳＬを使用するための情報の要素です。
        /// </summary>
        private XElement _sSLCertificationType;

        /// <summary>
        /// 画面項目が一度ロードされたかどうかです。
        /// </summary>
        /// <remarks>
        /// ロードされた場合はtrue:ロードされていない場合はfalseが入ります。
        /// </remarks>
        private bool _isLoad;

        /// <summary>
        /// 代理サーバーのＩＰアドレスとポート番号を連結した文字列です。
        /// </summary>
        private string proxyServerAndPortNo;
        #endregion

        #region <<プロパティ定義>>
        /// <summary>
        /// 伝送双方での処理モードを特定するためのアプリケーション
        /// または企業／組織コードのいずれかを取得または設定します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
        Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtUser")]
        public string User
        {
            // Reads straight from the cached UserType element, so a missing User child throws
            // NullReferenceException rather than returning an empty string; the same holds for
            // every property here that reads a child's Value.
            get { return this._userType.Element("User").Value; }
            // Every plain setter in this class follows one pattern: compare the current element
            // text with the incoming value through isDifference and call SetValue only when it
            // returns true, leaving the XML untouched otherwise.
            set
            {
                if (isDifference(this._userType.Element("User").Value, value))
                    this._userType.Element("User").SetValue(value);
            }
        }

        /// <summary>
        /// ユーザコードを取得または設定します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
        Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtUserCenterCode")]
        public string UserCenterCode
        {
            // UserCenterCode and the client properties after it read from ZenginClientType, the
            // UserType child cached in the constructor, not from UserType itself.
            get { return this._clientType.Element("UserCenterCode").Value; }
            set
            {
                if (isDifference(this._clientType.Element("UserCenterCode").Value, value))
                    this._clientType.Element("UserCenterCode").SetValue(value);
            }
        }

        /// <summary>
        /// センターコードを取得または設定します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
        Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtSelfCenterCode")]
        public string SelfCenterCode
        {
            get { return this._clientType.Element("SelfCenterCode").Value; }
            set
            {
                if (isDifference(this._clientType.Element("SelfCenterCode").Value, value))
                    this._clientType.Element("SelfCenterCode").SetValue(value);
            }
        }

        /// <summary>
        /// 全銀パスワードを取得または設定します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
        Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtZenginPassword")]
        public string ZenginPassword
        {
            get { return this._clientType.Element("ZenginPassword").Value; }
            set
            {
                if (isDifference(this._clientType.Element("ZenginPassword").Value, value))
                    this._clientType.Element("ZenginPassword").SetValue(value);
            }
        }

        /// <summary>
        /// 全銀プロトコルを取得または設定します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
        Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtZenginProtocol")]
        public string ZenginProtocol
        {
            get { return this._clientType.Element("ZenginProtocol").Value; }
            set
            {
                if (isDifference(this._clientType.Element("ZenginProtocol").Value, value))
                    this._clientType.Element("ZenginProtocol").SetValue(value);
            }
        }

        /// <summary>
        /// 通信を行うクライアントのＩＰアドレスを取得または設定します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
        Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtIPAddress")]
        public string IPAddress
        {
            // Stored as plain text with no address format check, so whatever string the bound
            // control supplies reaches the XML.
            get { return this._clientType.Element("IPAddress").Value; }
            set
            {
                if (isDifference(this._clientType.Element("IPAddress").Value, value))
                    this._clientType.Element("IPAddress").SetValue(value);
            }
        }

        /// <summary>
        /// 通信を行うクライアントのポート番号を取得または設定します。
        /// </summary>
        /// <remarks>
        /// 既定のポート番号は5020です。
        /// </remarks>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
        Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtPortNo")]
        public int PortNo
        {
            // Parses the stored text, and when TryParse fails, as for empty or non-numeric text
            // such as "abc", returns 5020 instead. Text "0" parses and is returned as 0, not
            // replaced by the default.
            get
            {
                int portNo = 0;
                if (!int.TryParse(this._clientType.Element("PortNo").Value, out portNo))
                {
                    portNo = 5020;
                }
                return portNo;
            }
            // The int is compared with the stored text through isDifference, and SetValue stores
            // its string form, e.g. 8080 becomes "8080".
            set
            {
                if (isDifference(this._clientType.Element("PortNo").Value, value))
                    this._clientType.Element("PortNo").SetValue(value);
            }
        }

        /// <summary>
        /// 通信を行うクライアントのダイヤルアップ接続名を取得または
        /// 設定します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtRasName")]
        public string RasName
        {
            get { return this._clientType.Element("RasName").Value; }
            set
            {
                if (isDifference(this._clientType.Element("RasName").Value, value))
                    this._clientType.Element("RasName").SetValue(value);
            }
    }

        /// <summary>
        /// 通信を行うクライアントのダイヤルアップ接続のアカウントを取得または設定します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtRasUser")]
        public string RasUser
        {
            get { return this._clientType.Element("RasUser").Value; }
            set
            {
                if (isDifference(this._clientType.Element("RasUser").Value, value))
                    this._clientType.Element("RasUser").SetValue(value);
            }
    }

        /// <summary>
        /// 通信を行うクライアントのダイヤルアップ接続のパスワードを取得または設定します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtRasPassword")]
        public string RasPassword
        {
            get { return this._clientType.Element("RasPassword").Value; }
            set
            {
                if (isDifference(this._clientType.Element("RasPassword").Value, value))
                    this._clientType.Element("RasPassword").SetValue(value);
            }
    }

        /// <summary>
        /// 通信を行うクライアントが接続に失敗したときの再試行回数を取得または設定します。
        /// </summary>
        /// <remarks>
        /// 既定の再試行回数は3回です。
        /// </remarks>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtRedialCount")]
        public int RedialCount
        {
            // Same fallback scheme as PortNo with 3 as the default: text "5" yields 5, text "" or
            // "five" yields 3. Negative text such as "-1" parses and is returned unchanged, as no
            // range is enforced.
            get
            {
                int redialCount = 0;
                if (!int.TryParse(this._clientType.Element("RedialCount").Value, out redialCount))
                {
                    redialCount = 3;
                }
                return redialCount;
            }
            set
            {
                if (isDifference(this._clientType.Element("RedialCount").Value, value))
                    this._clientType.Element("RedialCount").SetValue(value);
            }
    }

        /// <summary>
        /// 通信を行うクライアントが接続に失敗して再試行をする場合の試行に待機する時間を
        /// 取得または設定します。
        /// </summary>
        /// <remarks>
        /// 既定の待機時間は60です。
        /// </remarks>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtRedialInterval")]
        public int RedialInterval
        {
            // Falls back to 60 when the text does not parse; a stored "30" returns 30. Any
            // parseable int, including 0, comes back exactly as stored.
            get
            {
                int redialInterval = 0;
                if (!int.TryParse(this._clientType.Element("RedialInterval").Value, out redialInterval))
                {
                    redialInterval = 60;
                }
                return redialInterval;
            }
            set
            {
                if (isDifference(this._clientType.Element("RedialInterval").Value, value))
                    this._clientType.Element("RedialInterval").SetValue(value);
            }
    }

        /// <summary>
        /// 通信を行うクライアントが代理サーバー経由で通信を行うかどうかを取得または設定します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("grpProxySettings", Privano.Neo.Base.BusinessLogics.Entities.BindingTypes.CheckedGroup)]
        public string ProxyMode
        {
            // ProxySettingsEnabled reads this same element, so storing the PROXYSETTING string
            // here is what turns on the Enabled bindings of the proxy input fields.
            get { return this._proxyType.Element("ProxyMode").Value; }
            set
            {
                if (isDifference(this._proxyType.Element("ProxyMode").Value, value))
                    this._proxyType.Element("ProxyMode").SetValue(value);
            }
        }

        /// <summary>
        /// 既定の代理サーバーを使用する場合の値を取得します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("rboDefaultProxy", Privano.Neo.Base.BusinessLogics.Entities.BindingTypes.CheckedValue)]
        public string ProxyModeDefaultProxy
        {
            // Fixed value carried by the rboDefaultProxy radio button; with ProxyModeNone and
            // ProxyModeProxySetting it supplies the candidate values for the grpProxySettings
            // group bound to ProxyMode.
            get { return ProxyModeValues.DEFAULT.ToString(); }
        }

        /// <summary>
        /// 代理サーバーを使用しない場合の値を取得します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("rboNone", Privano.Neo.Base.BusinessLogics.Entities.BindingTypes.CheckedValue)]
        public string ProxyModeNone
        {
            get { return ProxyModeValues.NONE.ToString(); }
        }

        /// <summary>
        /// 代理サーバーを設定して使用する場合の値を取得します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("rboProxySetting", Privano.Neo.Base.BusinessLogics.Entities.BindingTypes.CheckedValue)]
        public string ProxyModeProxySetting
        {
            get { return ProxyModeValues.PROXYSETTING.ToString(); }
        }

        /// <summary>
        /// 代理サーバー経由の設定を行うかどうかを取得します。
        /// </summary>
        public bool ProxySettingsEnabled
        {
            get
            {
                // Uses string.Equals, an ordinal and case-sensitive comparison, so ProxyMode text
                // that differs from the PROXYSETTING string only in letter case reads as disabled.
                // Four Enabled properties below return this result.
                return ProxyModeValues.PROXYSETTING.ToString().Equals(this._proxyType.Element("ProxyMode").Value);
            }
        }

        /// <summary>
        /// 通信を行うクライアントが代理サーバー経由で通信を行う場合の
        /// ＩＰアドレスを取得または設定します。
        /// </summary>
        /// <remarks>
        /// ポート番号付きで設定された場合、自動的にＩＰアドレスとポート番号に分離して
        /// 格納します。
        /// </remarks>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtProxyServer")]
        public string ProxyServer
        {
            get
            {
                // The combined text is built on the first read and cached in proxyServerAndPortNo;
                // later reads return the cache without looking at the XML again, so changes made
                // to the ProxyServer or ProxyPortNo elements by other code afterwards are not
                // reflected.
                if (this.proxyServerAndPortNo == null)
                {
                    int proxyPortNo = 0;
                    // When the port text does not parse, proxyPortNo stays 0 and no port suffix is
                    // added below.
                    int.TryParse(this._proxyType.Element("ProxyPortNo").Value, out proxyPortNo);
                    this.proxyServerAndPortNo = string.Format("{0}{1}"
                        , this._proxyType.Element("ProxyServer").Value
                        , proxyPortNo <= 0 ? string.Empty : string.Format(":{0}", proxyPortNo));
                }
                return this.proxyServerAndPortNo;
            }
            set
            {
                // Compares against the cached combined string, not against the XML, so if the
                // getter has never run the cache is still null and the comparison is made against
                // null.
                if (isDifference(this.proxyServerAndPortNo, value))
                {
                    // The raw input, port included, becomes the cache, so a later read returns
                    // exactly what was entered rather than a string rebuilt from the two elements.
                    this.proxyServerAndPortNo = value;
                    // The pattern matches a colon followed by digits only at the end of the input,
                    // so "proxy.local:8080" yields ":8080", while "proxy.local:80x" or
                    // "host:8080/" yield no match.
                    Regex reg = new Regex(@":\d+$");
                    // The server element receives the input with that trailing port removed, e.g.
                    // "proxy.local:8080" stores "proxy.local"; with no match Replace leaves the
                    // text unchanged.
                    this._proxyType.Element("ProxyServer").SetValue(reg.Replace(value, string.Empty));
                    MatchCollection mc = reg.Matches(value);
                    ushort portNo = 0;
                    if (0 < mc.Count)
                    {
                        // Substring(1) drops the colon before parsing. Ports from 0 to 65535 fit
                        // ushort and are stored as parsed, e.g. ":8080" stores 8080; a digit run
                        // beyond that, such as ":70000", fails to parse and 65536 is written
                        // instead, which ProxyPortNo then returns as is.
                        if (ushort.TryParse(mc[mc.Count - 1].Value.Substring(1), out portNo)) { this._proxyType.Element("ProxyPortNo").SetValue(portNo); }
                        else this._proxyType.Element("ProxyPortNo").SetValue(65536);
                    }
                    else
                    {
                        // With no trailing port the whole input is the server name and the port
                        // element is reset to 0, which clears any earlier port and means a rebuilt
                        // combined string would carry no suffix.
                        this._proxyType.Element("ProxyServer").SetValue(value);
                        this._proxyType.Element("ProxyPortNo").SetValue(0);
                    }
                }
            }
        }

        /// <summary>
        /// 通信を行うクライアントが代理サーバー経由で通信を行う場合の
        /// ＩＰアドレスを取得または設定するかどうかを取得します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtProxyServer", Privano.Neo.Base.BusinessLogics.Entities.BindingTypes.Enabled)]
        public bool ProxyServerEnabled
        {
            // Enabled binding for txtProxyServer; it mirrors ProxySettingsEnabled, so the field
            // follows the ProxyMode choice.
            get { return  this.ProxySettingsEnabled; }
        }

        /// <summary>
        /// 通信を行うクライアントが代理サーバー経由で通信を行う場合の
        /// サーバー名を取得します。
        /// </summary>
        public string ProxyServerServer
        {
            get
            {
                // Unlike ProxyServer this returns only the server element, without a port and
                // without going through the cache.
                return this._proxyType.Element("ProxyServer").Value;
            }
        }

        /// <summary>
        /// 通信を行うクライアントが代理サーバー経由で通信を行う場合の
        /// ポート番号を取得します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtProxyPortNo")]
        public int ProxyPortNo
        {
            get
            {
                // No setter exists; the port is written only by the ProxyServer setter.
                // Unparseable text yields 0, the same value that setter writes when no port is
                // given.
                int proxyPortNo = 0;
                if (!int.TryParse(this._proxyType.Element("ProxyPortNo").Value, out proxyPortNo))
                {
                    proxyPortNo = 0;
                }
                return proxyPortNo;
            }
        }

        /// <summary>
        /// 通信を行うクライアントが代理サーバー経由で通信を行う場合の
        /// ポート番号を取得または設定するかどうかを取得します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtProxyPortNo", Privano.Neo.Base.BusinessLogics.Entities.BindingTypes.Enabled)]
        public bool ProxyPortNoEnabled
        {
            get { return this.ProxySettingsEnabled; }
        }

        /// <summary>
        /// 通信を行うクライアントが代理サーバー経由で通信を行う場合の
        /// ポート番号が可視状態かどうかを取得します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtProxyPortNo", Privano.Neo.Base.BusinessLogics.Entities.BindingTypes.Visible)]
        public bool ProxyPortNoVisibile
        {
            // Bound to the Visible state of txtProxyPortNo as a constant false; the port reaches
            // the XML only through the ProxyServer setter.
            get { return false; }
        }

        /// <summary>
        /// 通信を行うクライアントが代理サーバー経由で通信を行う場合の
        /// ポート番号が読み取り専用かどうかを取得します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtProxyPortNo", Privano.Neo.Base.BusinessLogics.Entities.BindingTypes.ReadOnly)]
        public bool ProxyPortNoReadOnly
        {
            // Constant false bound to the ReadOnly state of txtProxyPortNo.
            get { return false; }
        }

        /// <summary>
        /// 通信を行うクライアントが代理サーバー経由で通信を行う場合の
        /// アカウントを取得または設定します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtProxyUser")]
        public string ProxyUser
        {
            // ProxyUser and ProxyPassword read and write the ProxyType element directly, unlike
            // ProxyServer, which also keeps a cached combined string.
            get { return this._proxyType.Element("ProxyUser").Value; }
            set
            {
                if (isDifference(this._proxyType.Element("ProxyUser").Value, value))
                    this._proxyType.Element("ProxyUser").SetValue(value);
            }
        }

        /// <summary>
        /// 通信を行うクライアントが代理サーバー経由で通信を行う場合の
        /// アカウントを取得または設定するかどうかを取得します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtProxyUser", Privano.Neo.Base.BusinessLogics.Entities.BindingTypes.Enabled)]
        public bool ProxyUserEnabled
        {
            get { return this.ProxySettingsEnabled; }
        }

        /// <summary>
        /// 通信を行うクライアントが代理サーバー経由で通信を行う場合の
        /// パスワードを取得または設定します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtProxyPassword")]
        public string ProxyPassword
        {
            get { return this._proxyType.Element("ProxyPassword").Value; }
            set
            {
                if (isDifference(this._proxyType.Element("ProxyPassword").Value, value))
                    this._proxyType.Element("ProxyPassword").SetValue(value);
            }
        }

        /// <summary>
        /// 通信を行うクライアントが代理サーバー経由で通信を行う場合の
        /// パスワードを取得または設定するかどうかを取得します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtProxyPassword", Privano.Neo.Base.BusinessLogics.Entities.BindingTypes.Enabled)]
        public bool ProxyPasswordEnabled
        {
            get { return this.ProxySettingsEnabled; }
        }

        /// <summary>
        /// ＳＳＬ証明書の失効確認を行うかどうかを取得または設定します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("grpSSLCheckRevocation", Privano.Neo.Base.BusinessLogics.Entities.BindingTypes.CheckedGroup)]
        public string SSLCheckRevocation
        {
            // Lower-cased on read so the bound group can be set from the lower-cased values
            // returned by SSLCheckRevocationEnabled and SSLCheckRevocationDisabled, whatever case
            // the XML holds.
            get { return this._sSLCertificationType.Element("SSLCheckRevocation").Value.ToLower(); }
            set
            {
                // Both sides are lower-cased before comparing, so input that differs from the
                // stored text only in letter case writes nothing; any write stores lower-case
                // text, and a null value throws on ToLower.
                if (isDifference(this._sSLCertificationType.Element("SSLCheckRevocation").Value.ToLower(), value.ToLower()))
                    this._sSLCertificationType.Element("SSLCheckRevocation").SetValue(value.ToLower());
            }
        }

        /// <summary>
        /// SSLCheckRevocation有効フラグを取得します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("rboSSLCheckRevocationEnabled", Privano.Neo.Base.BusinessLogics.Entities.BindingTypes.CheckedValue)]
        public string SSLCheckRevocationEnabled
        {
            // ToLower keeps this value in the same case as the text the SSLCheckRevocation getter
            // returns.
            get { return SSLCheckRevocationValues.ENABLED.ToString().ToLower(); }
        }

        /// <summary>
        /// SSLCheckRevocation無効フラグを取得します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("rboSSLCheckRevocationDisabled", Privano.Neo.Base.BusinessLogics.Entities.BindingTypes.CheckedValue)]
        public string SSLCheckRevocationDisabled
        {
            get { return SSLCheckRevocationValues.DISABLED.ToString().ToLower(); }
        }

        /// <summary>
        /// 通信を行うクライアントがＳＳＬによって相手を認証する場合に
        /// 証明書等を使用するかしないかを取得または設定します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("grpSSLSettings", Privano.Neo.Base.BusinessLogics.Entities.BindingTypes.CheckedGroup)]
        public string SSLCertificationType
        {
            // Maps to the SSLVerify element and, unlike the revocation and common-name groups, is
            // lower-cased neither on read nor on write, so letter case is kept as stored and
            // SSLSettingsEnabled compares this text case-sensitively.
            get { return this._sSLCertificationType.Element("SSLVerify").Value; }
            set
            {
                if (isDifference(this._sSLCertificationType.Element("SSLVerify").Value, value))
                    this._sSLCertificationType.Element("SSLVerify").SetValue(value);
            }
        }

        /// <summary>
        /// ＳＳＬによってサーバを認証する場合の値を取得します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("rboServer", Privano.Neo.Base.BusinessLogics.Entities.BindingTypes.CheckedValue)]
        public string SSLVerifyServer
        {
            get { return SSLVerifyValues.SERVER.ToString(); }
        }

        /// <summary>
        /// ＳＳＬによって相互に認証する場合の値を取得します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("rboPeer", Privano.Neo.Base.BusinessLogics.Entities.BindingTypes.CheckedValue)]
        public string SSLVerifyPeer
        {
            get { return SSLVerifyValues.PEER.ToString(); }
        }

        /// <summary>
        /// ＳＳＬ証明書の設定を行うかどうかを取得します。
        /// </summary>
        public bool SSLSettingsEnabled
        {
            get 
            {
                // True only when SSLVerify holds exactly the PEER string; the SERVER value or any
                // other text disables the certificate file, private key and password fields
                // through the three Enabled properties below.
                return this._sSLCertificationType.Element("SSLVerify").Value.Equals(SSLVerifyValues.PEER.ToString());
            }
        }

        /// <summary>
        /// 通信を行うクライアントが保持するＳＳＬ証明書のファイル名を取得または設定します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtSSLCertFile")]
        public string SSLCertFile
        {
            // Stores the file name as given; no check that the file exists is made here.
            get { return this._sSLCertificationType.Element("SSLCertFile").Value; }
            set
            {
                if (isDifference(this._sSLCertificationType.Element("SSLCertFile").Value, value))
                    this._sSLCertificationType.Element("SSLCertFile").SetValue(value);
            }
        }

        /// <summary>
        /// 通信を行うクライアントが保持するＳＳＬ証明書のファイル名を取得または設定するか
        /// どうかの真理値を取得します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtSSLCertFile", Privano.Neo.Base.BusinessLogics.Entities.BindingTypes.Enabled)]
        public bool SSLCertFileEnabled
        {
            // Enabled binding for txtSSLCertFile, following SSLSettingsEnabled so the field is
            // editable only for the PEER choice.
            get { return this.SSLSettingsEnabled; }
        }

        /// <summary>
        /// 通信を行うクライアントが保持するＳＳＬ証明書用秘密鍵ファイル名を取得または
        /// 設定します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtSSLPrivateKey")]
        public string SSLPrivateKey
        {
            get { return this._sSLCertificationType.Element("SSLPrivateKey").Value; }
            set
            {
                if (isDifference(this._sSLCertificationType.Element("SSLPrivateKey").Value, value))
                    this._sSLCertificationType.Element("SSLPrivateKey").SetValue(value);
            }
        }

        /// <summary>
        /// 通信を行うクライアントが保持するＳＳＬ証明書用秘密鍵ファイル名を
        /// 設定するかどうかの真理値を取得します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtSSLPrivateKey", Privano.Neo.Base.BusinessLogics.Entities.BindingTypes.Enabled)]
        public bool SSLPrivateKeyEnabled
        {
            get { return this.SSLSettingsEnabled; }
        }

        /// <summary>
        /// ＳＳＬ証明書用秘密鍵にパスワード暗号がかけられているかどうかに対応して引数として
        /// 必要なパスワードを取得または設定します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtSSLPassword")]
        public string SSLPassword
        {
            get { return this._sSLCertificationType.Element("SSLPassword").Value; }
            set
            {
                if (isDifference(this._sSLCertificationType.Element("SSLPassword").Value, value))
                    this._sSLCertificationType.Element("SSLPassword").SetValue(value);
            }
        }

        /// <summary>
        /// ＳＳＬ証明書用秘密鍵にパスワード暗号がかけられているかどうかに対応して引数として
        /// 必要なパスワードを取得または設定するかどうかの真理値を取得します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("txtSSLPassword", Privano.Neo.Base.BusinessLogics.Entities.BindingTypes.Enabled)]
        public bool SSLPasswordEnabled
        {
            get { return this.SSLSettingsEnabled; }
        }

        /// <summary>
        /// 通信を行うクライアントがＳＳＬによって通信を行うサーバのコモンネーム
        /// 正当性のチェックをするかどうかを取得または設定します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("grpSSLCheckServerCommonName", Privano.Neo.Base.BusinessLogics.Entities.BindingTypes.CheckedGroup)]
        public string SSLCheckServerCommonName
        {
            // Like SSLCheckRevocation, this read is lower-cased so it matches the lower-cased
            // button values, whatever case the XML holds.
            get { return this._sSLCertificationType.Element("SSLCheckServerCommonName").Value.ToLower(); }
            // Same rule as SSLCheckRevocation: the comparison and the stored text are lower-cased,
            // so a change in letter case alone writes nothing, and a null value throws.
            set
            {
                if (isDifference(this._sSLCertificationType.Element("SSLCheckServerCommonName").Value.ToLower(), value.ToLower()))
                    this._sSLCertificationType.Element("SSLCheckServerCommonName").SetValue(value.ToLower());
            }
        }

        /// <summary>
        /// SSLチェックサーバ共通名有効フラグを取得します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("rboSSLCheckServerCommonNameEnabled", Privano.Neo.Base.BusinessLogics.Entities.BindingTypes.CheckedValue)]
        public string SSLCheckServerCommonNameEnabled
        {
            // Lower-cased to match what the SSLCheckServerCommonName getter returns.
            get { return SSLCheckServerCommonNameValues.ENABLED.ToString().ToLower(); }
        }

        /// <summary>
        /// SSLチェックサーバ共通名無効フラグを取得します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("rboSSLCheckServerCommonNameDisabled", Privano.Neo.Base.BusinessLogics.Entities.BindingTypes.CheckedValue)]
        public string SSLCheckServerCommonNameDisabled
        {
            get { return SSLCheckServerCommonNameValues.DISABLED.ToString().ToLower(); }
        }

        /// <summary>
        /// 通信を行うクライアントについて補足事項を記載するための
        /// 記入欄を取得または設定します。
        /// </summary>
        [Privano.Neo.Base.BusinessLogics.Entities.IsBindingAttribute(true),
         Privano.Neo.Base.BusinessLogics.Entities.BindingTargetAttribute("nxtComment")]
        public string Comment
        {
            get
            {
                // _isLoad is set by the constructor, so only the first read after construction
                // takes this branch; the flag is cleared before returning, and every later read
                // returns the raw text.
                if(this._isLoad)
                {
                    this._isLoad = false;
                    // Each bare \n is widened to Environment.NewLine, e.g. on Windows
                    // "line1\nline2" is returned as "line1\r\nline2"; the XML itself is not
                    // modified by this read.
                    return this._clientType.Element("Comment").Value.Replace("\n", Environment.NewLine);
                }
                else return this._clientType.Element("Comment").Value;
            }
            set
            {
                // The incoming text keeps whatever line breaks the control supplies; no conversion
                // back to \n happens here, and the comparison is against the raw stored text.
                if (isDifference(this._clientType.Element("Comment").Value, value))
                    this._clientType.Element("Comment").SetValue(value);
            }
        }
        #endregion

        #region <<コンストラクタ定義>>
        /// <summary>
        /// コンストラクタです。
        /// </summary>
        /// <param name="data">
        /// コンテンツがこのオブジェクトの値として設定されるXDocumentを取得します。
        /// </param>
        /// <remarks>
        /// 'Edit'が指定されたものと見なされます。
        /// </remarks>
        public UserSettingEntity(XDocument data) : this(data, "Edit") { }

        /// <summary>
        /// コンストラクタです。
        /// </summary>
        /// <param name="data">
        /// コンテンツがこのオブジェクトの値として設定されるXDocumentを取得します。
        /// </param>
        /// <param name="mode">
        /// 処理モードです。
        /// </param>
        public UserSettingEntity(XDocument data, string mode)
            : base(data)
        {
            // Element returns null for a missing child, so a document without UserType or
            // ZenginClientType fails with NullReferenceException in this constructor, while a
            // missing ProxyType or SSLCertificationType leaves a null field that fails only when a
            // property reads it.
            this._userType = data.Root.Element("UserType");
            this._clientType = this._userType.Element("ZenginClientType");
            this._proxyType = this._clientType.Element("ProxyType");
            this._sSLCertificationType = this._clientType.Element("SSLCertificationType");
            
            // Arms the one-shot line-break conversion in the Comment getter; nothing else in the
            // class sets this flag back to true.
            this._isLoad = true;
        }
        #endregion
    }
    #endregion
}
