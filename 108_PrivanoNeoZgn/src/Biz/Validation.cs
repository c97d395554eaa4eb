/*
 * Validates user, send-file and receive-file settings held as XML and returns the problems found
 * as an ErrorList, each tied to the user, the file and the control names of the offending fields.
 * Each RestrictionType is turned into resource keys. One key in the Index resources lists the XML
 * element names to check, and another in the Constants resources holds the regex those elements
 * must satisfy. getRestrictionElements also stores the matching message in the shared
 * _errorMessage field, so every check must call it before it builds an ErrorInfo. CheckZgnFile
 * chains the individual checks for one stored user or file.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml.Linq;
using Privano.Neo.Base.BusinessLogics;
using Privano.Neo.Base.BusinessLogics.Entities;
using static Privano.Neo.Base.DataAccesses.ComSettings;
using Privano.Neo.Zgn.DataAccess;
using Privano.Neo.Zgn.Resources;

namespace Privano.Neo.Zgn.Biz
{
    using Settings = Privano.Neo.Zgn.DataAccess.Settings;
    /// <summary>
    /// 業務クラス:入力チェック
    /// </summary>
    public class Validation : BusinessLogic
    {
        /// <summary>
        /// 内部制約種別
        /// </summary>
        public enum RestrictionType
        {
            /// <summary>
            /// Member names are used as text. getRestrictionElements and checkRestriction join
            /// ToString() of a member into resource keys, so renaming a member changes which
            /// resources are looked up.
            /// </summary>
            Indispensability,
            Decimal,
            HalfAlphaOrDigit,
            HexaDecimal,
            Name,
            AbsolutePath,
            IPAddress,
            AreaPortNo,
            /// <summary>
            /// AreaRedialCount and AreaRedialInterval get a message in getRestrictionElements, but
            /// CheckValueArea has no range test for them, so any value passes there.
            /// </summary>
            AreaRedialCount,
            AreaRedialInterval,
            AreaRecordLength,
            AreaTextLength,
            LengthUser,
            LengthUserCenterCode,
            LengthSelfCenterCode,
            LengthZenginPassword,
            LengthIPAddress,
            LengthRasName,
            LengthRasUser,
            LengthRasPassword,
            LengthProxyServer,
            AreaProxyPortNo,
            LengthProxyUser,
            LengthProxyPassword,
            LengthSSLCertFile,
            LengthSSLPrivateKey,
            LengthSSLPassword,
            /// <summary>
            /// TCPIPAddress shares message 10206205 with IPAddress. Only the resource keys built
            /// from the name tell the two apart.
            /// </summary>
            TCPIPAddress,
            SSLCertFile,
            SSLPrivateKey,
            LengthZenginFile,
            LengthZenginFileName,
            LengthFileAccessKey,
            LengthFileSubInfo,
            LengthDataFile,
        }

        /// <summary>
        /// エラーメッセージ格納変数
        /// </summary>
        private string _errorMessage;


        /// <summary>
        /// XML要素値取得
        /// </summary>
        /// <param name="element">要素名</param>
        /// <param name="settingType">設定種別</param>
        /// <param name="document">XMLデータ</param>
        /// <returns>XML要素値</returns>
        private string getElementValue(string element, ZgnBiz.SettingType settingType, XDocument document)
        {
            // The XML path depends on the setting type. For User settings the exact name "User" is
            // read directly under UserType. Names starting with "SSL" are read under
            // ZenginClientType/SSLCertificationType, names starting with "Proxy" under
            // ZenginClientType/ProxyType, and all other names directly under ZenginClientType. The
            // "SSL" prefix is tested before "Proxy". For Send and Receive the element is a direct
            // child of the root, which callers have already narrowed to a single file element. A
            // missing element on the path raises NullReferenceException, and this method does not
            // catch it.
            Logging.DebugBegan();

            // 利用者設定取得
            string retVal = string.Empty;

            // 設定種別判定
            if (settingType == ZgnBiz.SettingType.User)
            {
                // 利用者情報の判定
                if (element.Equals("User"))
                    retVal += document.Root.Element("UserType").Element(element).Value;
                else if (element.StartsWith("SSL"))
                    retVal += document.Root.Element("UserType").Element("ZenginClientType").Element("SSLCertificationType").Element(element).Value;
                else if (element.StartsWith("Proxy"))
                    retVal += document.Root.Element("UserType").Element("ZenginClientType").Element("ProxyType").Element(element).Value;
                else
                    retVal += document.Root.Element("UserType").Element("ZenginClientType").Element(element).Value;
            }
            else
            {
                // 送信・受信情報の取得
                retVal += document.Root.Element(element).Value;
            }
            // Because retVal starts empty and has one value appended, the result is just the
            // element's text value.
            return retVal;
        }


        /// <summary>
        /// Index.resx 定数値 読込処理
        /// </summary>
        /// <param name="key">Key名称</param>
        /// <returns>リソース値</returns>
        private string getResourceIndex(string key)
        {
            // Reads from the Index resources, which supply element-name lists, limits and other
            // fixed strings used by the checks.
            Logging.DebugBegan();

            // ResourceManager.GetString returns null for a key that does not exist, so a
            // restriction with no resource entry produces null here.
            return Index.ResourceManager.GetString(key);
        }


        /// <summary>
        /// Constants.resx 定数値 読込処理
        /// </summary>
        /// <param name="key">Key名称</param>
        /// <returns>リソース値</returns>
        private string getResourceConstants(string key)
        {
            // Reads from the Constants resources, where checkRestriction finds the regex text for
            // each restriction type.
            Logging.DebugBegan();

            return Constants.ResourceManager.GetString(key);
        }


        /// <summary>
        /// 内部制約情報要素取得
        /// </summary>
        /// <param name="settingType">設定種別</param>
        /// <param name="restrictionType">内部制約種別</param>
        /// <returns>XML情報要素</returns>
        private string getRestrictionElements(ZgnBiz.SettingType settingType, RestrictionType restrictionType)
        {
            // Builds the key as Index.PrefixCheckRestriction + restriction name + setting type
            // name. For example, Name with SettingType.Send looks up the prefix followed by
            // "NameSend". The value is a comma-separated list of element names, which the
            // CheckRestriction overloads split. The method also selects the error message into
            // _errorMessage as a side effect, and the callers depend on that side effect.
            Logging.DebugBegan();

            // 初期化
            string retVal = string.Empty;
            // Cleared first so a type with no case below leaves the message empty. CheckLength and
            // CheckValueArea read an empty message as "no error".
            _errorMessage = string.Empty;

            // 指定した内部制約・要素の取得
            retVal = getResourceIndex(Index.PrefixCheckRestriction + restrictionType.ToString() + settingType.ToString());

            // エラーメッセージ選択
            switch (restrictionType)
            {
                // Only Indispensability, Decimal, HexaDecimal and Name pick a different message
                // for User settings than for Send or Receive settings. Every other case ignores
                // settingType when choosing the message, although settingType is still part of the
                // resource key.
                case RestrictionType.Indispensability: // 必須
                    _errorMessage = (settingType == ZgnBiz.SettingType.User) ? getMessage("10206001") : getMessage("10206002");
                    break;
                case RestrictionType.Decimal:          // 数字(0-9)
                    _errorMessage = (settingType == ZgnBiz.SettingType.User) ? getMessage("10206003") : getMessage("10206004");
                    break;
                case RestrictionType.HexaDecimal:      // 16進数
                    _errorMessage = (settingType == ZgnBiz.SettingType.User) ? getMessage("10206007") : getMessage("10206008");
                    break;
                case RestrictionType.Name:             // 名称類
                    _errorMessage = (settingType == ZgnBiz.SettingType.User) ? getMessage("10206009") : getMessage("10206010");
                    break;
                case RestrictionType.AbsolutePath:     //  絶対パス
                    _errorMessage = getMessage("10206303");
                    break;
                case RestrictionType.IPAddress:        //  IPアドレス
                    _errorMessage = getMessage("10206205");
                    break;
                // The three area checks for port number, redial count and redial interval share
                // message 10206005. The two length-area checks below share 10206006.
                case RestrictionType.AreaPortNo:       // 領域値 接続ポート番号
                    _errorMessage = getMessage("10206005");
                    break;
                case RestrictionType.AreaRedialCount: // 領域値 ダイアル接続リトライ回数
                    _errorMessage = getMessage("10206005");
                    break;
                case RestrictionType.AreaRedialInterval: // 領域値 ダイアル接続間隔
                    _errorMessage = getMessage("10206005");
                    break;
                case RestrictionType.AreaRecordLength: // 領域値 1レコードの長さ
                    _errorMessage = getMessage("10206006");
                    break;
                case RestrictionType.AreaTextLength: // 領域値 伝送データファイルの長さ
                    _errorMessage = getMessage("10206006");
                    break;
                // The length checks share one of two messages. Center codes, password, RAS fields,
                // proxy fields and SSL fields use 10206014, while file name, access key and sub
                // info use 10206015.
                case RestrictionType.LengthUserCenterCode: // 桁数 センター固有コード
                    _errorMessage = getMessage("10206014");
                    break;
                case RestrictionType.LengthSelfCenterCode: // 桁数 自センターコード
                    _errorMessage = getMessage("10206014");
                    break;
                case RestrictionType.LengthZenginPassword: // 桁数 暗証パスワード
                    _errorMessage = getMessage("10206014");
                    break;
                case RestrictionType.LengthZenginFileName: // 桁数 ファイル名(全銀協取引名)
                    _errorMessage = getMessage("10206015");
                    break;
                case RestrictionType.LengthFileAccessKey: // 桁数 ファイルアクセスキー
                    _errorMessage = getMessage("10206015");
                    break;
                case RestrictionType.LengthFileSubInfo: // 桁数 サブ情報
                    _errorMessage = getMessage("10206015");
                    break;
                case RestrictionType.LengthRasName: // 桁数 RAS情報名称
                    _errorMessage = getMessage("10206014");
                    break;
                case RestrictionType.LengthRasUser:	// 桁数 RASログインユーザ名
                    _errorMessage = getMessage("10206014");
                    break;
                case RestrictionType.LengthRasPassword: // 桁数 RASログインパスワード
                    _errorMessage = getMessage("10206014");
                    break;
                case RestrictionType.SSLCertFile: // SSL認証ファイル
                    _errorMessage = getMessage("10206019");
                    break;
                case RestrictionType.SSLPrivateKey: // SSL秘密鍵
                    _errorMessage = getMessage("10206020");
                    break;
                case RestrictionType.TCPIPAddress: // IPアドレス or localhost
                    _errorMessage = getMessage("10206205");
                    break;
                // These six cases fall through to one shared assignment.
                case RestrictionType.LengthProxyServer: // Proxyサーバアドレス
                case RestrictionType.LengthProxyUser: // Proxy認証ユーザID
                case RestrictionType.LengthProxyPassword: // Proxy認証パスワード
                case RestrictionType.LengthSSLCertFile: // SSL認証ファイル
                case RestrictionType.LengthSSLPrivateKey: // SSL秘密鍵ファイル
                case RestrictionType.LengthSSLPassword: // SSL秘密鍵パスワード
                    _errorMessage = getMessage("10206014");
                    break;
                case RestrictionType.AreaProxyPortNo: // 領域値 Proxyポート番号
                    _errorMessage = getMessage("10206005");
                    break;
                case RestrictionType.HalfAlphaOrDigit:      // 半角英数字
                    _errorMessage = getMessage("10206016");
                    break;
                // LengthUser, LengthIPAddress, LengthZenginFile and LengthDataFile reach this
                // branch, so _errorMessage stays empty for them.
                default:
                    break;
            }
            // The element list is returned even when no message was chosen.
            return retVal;
        }


        /// <summary>
        /// 制約チェック
        /// </summary>
        /// <param name="elements">XML情報要素リスト</param>
        /// <param name="settingType">設定種別</param>
        /// <param name="document">XMLデータ</param>
        /// <param name="user">利用者名称</param>
        /// <param name="file">取引名称</param>
        /// <param name="restrictionType">内部制約種別</param>
        /// <param name="isMatch">一致判定フラグ(true:一致時にエラー、false:不一致時にエラー)</param>
        /// <returns>エラー情報</returns>
        private ErrorList checkRestriction(string[] elements, ZgnBiz.SettingType settingType, XDocument document,
            RestrictionType restrictionType, string user, string file, Boolean isMatch)
        {
            // Builds the regex from the Constants key formed by the restriction name plus
            // Index.ResourceConstants. For each element it tests whether the pattern is found in
            // the element's value. An error is added when Success equals isMatch. With isMatch
            // false the value must contain a match, and with isMatch true a match is forbidden.
            // Regex.Match searches anywhere in the string, so a whole-value rule depends on the
            // pattern being anchored. The message comes from _errorMessage, so
            // getRestrictionElements for the same type must run first.
            Logging.DebugBegan();

            // 初期化
            ErrorList retVal = new ErrorList();

            // 制約パターンの取得
            Regex pattern = new Regex(getResourceConstants(restrictionType.ToString() + Index.ResourceConstants));

            // The regex is created before this try, so a null or invalid pattern throws out to the
            // caller. Inside the try, a failure on one element stops the loop, but errors already
            // added are still returned.
            try
            {
                // 制約パターンとの値チェック
                foreach (string elem in elements)
                {
                    // 指定した要素値が指定した制約を満たしているかどうかの判定
                    if (pattern.Match(getElementValue(elem, settingType, document)).Success == isMatch)
                        retVal.Add(new ErrorInfo(string.Empty, _errorMessage, string.Empty, 
                            user, file, new string[] { ZgnBiz.CreateControlName(elem, settingType) }));
                }
            }
            catch (Exception ex)
            {
                // The exception is only logged, and the caller sees a partial or empty list.
                Logging.DebugException(ex);
            }

            return retVal;
        }


        /// <summary>
        /// 受信ファイル名
        /// </summary>
        /// <param name="user">利用者名称</param>
        /// <param name="file">取引名称</param>
        /// <param name="settingType">設定種別</param>
        /// <returns>エラー情報</returns>
        public ErrorList CheckNameReceiveBox(string user, string file, ZgnBiz.SettingType settingType)
        {
            // The name checked is the user name for User settings and the file name for Send or
            // Receive. Only Common.CheckBoxName with BoxType.All decides the result. Unlike
            // CheckNameBox, there is no reserved-name or surrounding-space test.
            Logging.DebugBegan();

            // 初期化
            ErrorList retVal = new ErrorList();

            try
            {
                // メッセージ設定
                _errorMessage = string.Empty;
                // For SettingType.User the file argument is ignored, and for the other types the
                // user argument is ignored.
                string fileName = (settingType == ZgnBiz.SettingType.User) ? user : file;
                // This call must come before the test because it sets _errorMessage to the Name
                // message, overwriting the reset just above. The returned string is passed whole
                // to CreateControlName and is not split on commas.
                string elementName = getRestrictionElements(settingType, RestrictionType.Name);

                // 名称検索処理
                if (!Common.CheckBoxName(fileName, Common.BoxType.All))
                    retVal.Add(new ErrorInfo(string.Empty, _errorMessage, string.Empty,
                        user, file, new string[] { ZgnBiz.CreateControlName(elementName, settingType) }));
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

            // A null name causes an exception that is logged, and the list comes back empty.
            return retVal;
        }


        /// <summary>
        /// 箱名称検索処理
        /// </summary>
        /// <param name="user">利用者名称</param>
        /// <param name="file">取引名称</param>
        /// <param name="settingType">設定種別</param>
        /// <returns>エラー情報</returns>
        public ErrorList CheckNameBox(string user, string file, ZgnBiz.SettingType settingType)
        {
            // Fails the name if any of three conditions holds. The first is that the trimmed,
            // upper-cased name equals Index.CheckNameBox, which makes that comparison
            // case-insensitive for letters. The second is that Common.CheckBoxName rejects the
            // name. The third is that the name has leading or trailing whitespace; for example, "
            // abc" has length 4 but its trimmed length is 3. The three tests are joined with ||,
            // so later tests are skipped once one is true.
            Logging.DebugBegan();

            // 初期化
            ErrorList retVal = new ErrorList();

            try
            {
                // メッセージ設定
                _errorMessage = string.Empty;
                // A null name throws at Trim in the condition below, and the catch then returns an
                // empty list.
                string fileName = (settingType == ZgnBiz.SettingType.User) ? user : file;
                // Called for its side effect of setting _errorMessage and for the control element
                // name, before any condition is evaluated.
                string elementName = getRestrictionElements(settingType, RestrictionType.Name);

                // 名称検索処理
                if (fileName.Trim().ToUpper().Equals(Index.CheckNameBox) || !Common.CheckBoxName(fileName, Common.BoxType.All) || fileName.Length != fileName.Trim().Length)
                    retVal.Add(new ErrorInfo(string.Empty, _errorMessage, string.Empty,
                        user, file, new string[] { ZgnBiz.CreateControlName(elementName, settingType) }));
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

            return retVal;
        }


        /// <summary>
        /// 桁数チェック
        /// </summary>
        /// <param name="value">値</param>
        /// <param name="restrictionType">制約区分</param>
        /// <param name="user">利用者名称</param>
        /// <param name="file">取引名称</param>
        /// <param name="settingType">設定種別</param>
        /// <returns>エラー情報</returns>
        public ErrorList CheckLength(string value, RestrictionType restrictionType, string user, string file, ZgnBiz.SettingType settingType)
        {
            // Measures the trimmed value, so spaces around it do not count. The first six types
            // require the length to equal the configured value exactly. For example, with a
            // configured length of 10, "12345" has length 5, which does not equal 10, so the
            // restriction elements are fetched and _errorMessage is set. The final test looks only
            // at _errorMessage, so getRestrictionElements runs only on failure, and a passing
            // value leaves the message empty.
            Logging.DebugBegan();

            // 初期化
            ErrorList retVal = new ErrorList();

            try
            {
                // メッセージ設定
                _errorMessage = string.Empty;
                // Stays empty when the value passes, and in that case no ErrorInfo is built.
                string elementName = string.Empty;

                // 文字数チェック
                int length = value.Trim().Length;

                // Only the types listed here are checked. Other RestrictionType values fall to
                // default and never produce an error.
                switch (restrictionType)
                {
                    // The exact-length rule means a shorter value also fails. A limit of 4 rejects
                    // both "123" and "12345".
                    case RestrictionType.LengthUserCenterCode:
                        elementName = Common.TryParseInt(Index.LengthUserCenterCode) == length ? string.Empty : getRestrictionElements(settingType, RestrictionType.LengthUserCenterCode);
                        break;
                    case RestrictionType.LengthSelfCenterCode:
                        elementName = Common.TryParseInt(Index.LengthSelfCenterCode) == length ? string.Empty : getRestrictionElements(settingType, RestrictionType.LengthSelfCenterCode);
                        break;
                    case RestrictionType.LengthZenginPassword:
                        elementName = Common.TryParseInt(Index.LengthZenginPassword) == length ? string.Empty : getRestrictionElements(settingType, RestrictionType.LengthZenginPassword);
                        break;
                    case RestrictionType.LengthZenginFileName:
                        elementName = Common.TryParseInt(Index.LengthZenginFileName) == length ? string.Empty : getRestrictionElements(settingType, RestrictionType.LengthZenginFileName);
                        break;
                    case RestrictionType.LengthFileAccessKey:
                        elementName = Common.TryParseInt(Index.LengthFileAccessKey) == length ? string.Empty : getRestrictionElements(settingType, RestrictionType.LengthFileAccessKey);
                        break;
                    case RestrictionType.LengthFileSubInfo:
                        elementName = Common.TryParseInt(Index.LengthFileSubInfo) == length ? string.Empty : getRestrictionElements(settingType, RestrictionType.LengthFileSubInfo);
                        break;
                    case RestrictionType.LengthRasName:
                        // The remaining types compare the configured limit against the length with
                        // ">=" instead of equality. elementName is fetched, and so _errorMessage is
                        // set, whenever the trimmed length exceeds the limit.
                        elementName = Common.TryParseInt(Index.LengthRasName) >= length ? string.Empty : getRestrictionElements(settingType, RestrictionType.LengthRasName);
                        // Under the <= rule, a limit of 20 accepts lengths 0 through 20. An empty
                        // value passes this check.
                        break;
                    case RestrictionType.LengthRasUser:
                        elementName = Common.TryParseInt(Index.LengthRasUser) >= length ? string.Empty : getRestrictionElements(settingType, RestrictionType.LengthRasUser);
                        break;
                    case RestrictionType.LengthRasPassword:
                        elementName = Common.TryParseInt(Index.LengthRasPassword) >= length ? string.Empty : getRestrictionElements(settingType, RestrictionType.LengthRasPassword);
                        break;
                    case RestrictionType.LengthProxyPassword:
                        elementName = Common.TryParseInt(Index.LengthProxyPassword) >= length ? string.Empty : getRestrictionElements(settingType, RestrictionType.LengthProxyPassword);
                        break;
                    case RestrictionType.LengthProxyServer:
                        elementName = Common.TryParseInt(Index.LengthProxyServer) >= length ? string.Empty : getRestrictionElements(settingType, RestrictionType.LengthProxyServer);
                        break;
                    case RestrictionType.LengthProxyUser:
                        elementName = Common.TryParseInt(Index.LengthProxyUser) >= length ? string.Empty : getRestrictionElements(settingType, RestrictionType.LengthProxyUser);
                        break;
                    case RestrictionType.LengthSSLCertFile:
                        elementName = Common.TryParseInt(Index.LengthSSLCertFile) >= length ? string.Empty : getRestrictionElements(settingType, RestrictionType.LengthSSLCertFile);
                        break;
                    case RestrictionType.LengthSSLPassword:
                        elementName = Common.TryParseInt(Index.LengthSSLPassword) >= length ? string.Empty : getRestrictionElements(settingType, RestrictionType.LengthSSLPassword);
                        break;
                    case RestrictionType.LengthSSLPrivateKey:
                        elementName = Common.TryParseInt(Index.LengthSSLPrivateKey) >= length ? string.Empty : getRestrictionElements(settingType, RestrictionType.LengthSSLPrivateKey);
                        break;
                    // LengthUser, LengthIPAddress, LengthZenginFile, LengthDataFile and the
                    // non-length types end up here with no check.
                    default:
                        break;
                }

                // チェック結果
                if (!string.IsNullOrEmpty(_errorMessage))
                    retVal.Add(new ErrorInfo(string.Empty, _errorMessage, string.Empty,
                        user, file, new string[] { ZgnBiz.CreateControlName(elementName, settingType) }));
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

            // If value is null, Trim throws, the exception is logged, and the list is returned
            // empty.
            return retVal;
        }


        /// <summary>
        /// 値チェック
        /// </summary>
        /// <param name="value">値</param>
        /// <param name="restrictionType">制約区分</param>
        /// <param name="user">利用者名称</param>
        /// <param name="file">取引名称</param>
        /// <param name="settingType">設定種別</param>
        /// <returns>エラー情報</returns>
        public ErrorList CheckValueArea(int value, RestrictionType restrictionType, string user, string file, ZgnBiz.SettingType settingType)
        {
            // Each range is inclusive of both bounds read from Index. With bounds 1 and 100, for
            // example, 0 and 101 fail while 1 and 100 pass. As in CheckLength, the error is
            // reported only when getRestrictionElements has set _errorMessage, which happens only
            // on the out-of-range path.
            Logging.DebugBegan();

            // 初期化
            ErrorList retVal = new ErrorList();

            try
            {
                // メッセージ設定
                _errorMessage = string.Empty;
                // When the value is in range, this stays empty and _errorMessage stays cleared, so
                // nothing is added.
                string elementName = string.Empty;

                // 値チェック
                switch (restrictionType)
                {
                    // Both bounds are read on every call. The || stops after the lower-bound test
                    // if that test already fails.
                    case RestrictionType.AreaPortNo:  // 接続ポート番号
                        if (Common.TryParseInt(Index.MinPortNo) > value || Common.TryParseInt(Index.MaxPortNo) < value)
                            elementName = getRestrictionElements(settingType, RestrictionType.AreaPortNo);
                        break;
                    case RestrictionType.AreaRecordLength: // 1レコードの長さ
                        if (Common.TryParseInt(Index.MinRecordLength) > value || Common.TryParseInt(Index.MaxRecordLength) < value)
                            elementName = getRestrictionElements(settingType, RestrictionType.AreaRecordLength);
                        break;
                    case RestrictionType.AreaTextLength: // 伝送データファイルの長さ
                        if (Common.TryParseInt(Index.MinTextLength) > value || Common.TryParseInt(Index.MaxTextLength) < value)
                            elementName = getRestrictionElements(settingType, RestrictionType.AreaTextLength);
                        break;
                    case RestrictionType.AreaProxyPortNo: // Proxyポート番号
                        if (Common.TryParseInt(Index.MinProxyPortNo) > value || Common.TryParseInt(Index.MaxProxyPortNo) < value)
                            elementName = getRestrictionElements(settingType, RestrictionType.AreaProxyPortNo);
                        break;
                    // The redial count and interval are accepted without any range test.
                    // Restrictions on them are applied elsewhere or not at all.
                    case RestrictionType.AreaRedialCount:
                        break;
                    case RestrictionType.AreaRedialInterval:
                        break;
                    default:
                        break;
                }

                // チェック結果
                if (!string.IsNullOrEmpty(_errorMessage))
                    retVal.Add(new ErrorInfo(string.Empty, _errorMessage, string.Empty,
                        user, file, new string[] { ZgnBiz.CreateControlName(elementName, settingType) }));
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

            return retVal;
        }


        /// <summary>
        /// 制約チェック
        /// </summary>
        /// <param name="entity">システム設置エンティティ</param>
        /// <param name="restrictionType">内部制約区分</param>
        /// <param name="isMatch">一致判定フラグ(true:一致時にエラー、false:不一致時にエラー)</param>
        /// <returns>エラー情報</returns>
        public ErrorList CheckRestriction(Privano.Neo.Zgn.Biz.Entities.UserSettingEntity entity, RestrictionType restrictionType, Boolean isMatch)
        {
            // Resolves the comma-separated element list for User settings and runs
            // checkRestriction against the entity's whole XML source, with an empty file name.
            // retVal starts as null, so if anything throws here, such as a missing resource key or
            // a bad regex, this method returns null rather than an empty list.
            Logging.DebugBegan();

            // 初期化
            ErrorList retVal = null;

            try
            {
                // 制約チェック
                retVal = checkRestriction(getRestrictionElements(ZgnBiz.SettingType.User, restrictionType).Split(','),
                    ZgnBiz.SettingType.User, (XDocument)entity.GetSource(), restrictionType, entity.User, string.Empty, isMatch);
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

            return retVal;
        }


        /// <summary>
        /// 制約チェック
        /// </summary>
        /// <param name="entity">システム設置エンティティ</param>
        /// <param name="restrictionType">内部制約区分</param>
        /// <param name="isMatch">一致判定フラグ(true:一致時にエラー、false:不一致時にエラー)</param>
        /// <returns>エラー情報</returns>
        public ErrorList CheckRestriction(Privano.Neo.Zgn.Biz.Entities.SendFileSettingEntity entity, RestrictionType restrictionType, Boolean isMatch)
        {
            // Settings.GetFile picks the send-side element for entity.File out of the stored XML.
            // Wrapping it in a new XDocument makes that element the Root, which lets
            // getElementValue resolve Send element names as direct children.
            Logging.DebugBegan();

            // 初期化
            ErrorList retVal = null;

            try
            {
                // 送信XMLファイルの取得
                XElement document = Settings.GetFile((XDocument)entity.GetSource(), entity.File, SendOrReceiveValues.Send);
                // The new document is what checkRestriction reads, so element names resolve
                // relative to the file element.
                XDocument doc = new XDocument(document);

                // 制約チェック
                retVal = checkRestriction(getRestrictionElements(ZgnBiz.SettingType.Send, restrictionType).Split(','),
                    ZgnBiz.SettingType.Send, doc, restrictionType, entity.User, entity.File, isMatch);
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

            // Returns null if the file lookup or the check threw.
            return retVal;
        }


        /// <summary>
        /// 制約チェック
        /// </summary>
        /// <param name="entity">システム設置エンティティ</param>
        /// <param name="restrictionType">内部制約区分</param>
        /// <param name="isMatch">一致判定フラグ(true:一致時にエラー、false:不一致時にエラー)</param>
        /// <returns>エラー情報</returns>
        public ErrorList CheckRestriction(Privano.Neo.Zgn.Biz.Entities.ReceiveFileSettingEntity entity, RestrictionType restrictionType, Boolean isMatch)
        {
            // Same flow as the Send overload, but it selects the receive-side element and uses
            // SettingType.Receive for resource keys and control names.
            Logging.DebugBegan();

            // 初期化
            ErrorList retVal = null;

            try
            {
                // 受信XMLファイルの取得
                XElement document = Settings.GetFile((XDocument)entity.GetSource(), entity.File, SendOrReceiveValues.Receive);
                // The new document's Root is the selected receive-file element.
                XDocument doc = new XDocument(document);

                // 制約チェック
                retVal = checkRestriction(getRestrictionElements(ZgnBiz.SettingType.Receive, restrictionType).Split(','),
                    ZgnBiz.SettingType.Receive, doc, restrictionType, entity.User, entity.File, isMatch);
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

            // Returns null on any exception, as the other overloads do.
            return retVal;
        }



        /// <summary>
        /// エラー項目名を連結
        /// </summary>
        /// <param name="controlNames">エラー項目名</param>
        /// <param name="controlName">引数エラー項目名</param>
        /// <returns>連結したエラー項目名</returns>
        private string createContorolName(string controlNames, string controlName)
        {
            // Joins names with ", " only when something is already present. For example, "" plus
            // "A" gives "A", and "A" plus "B" gives "A, B". A null first argument throws at
            // Length.
            Logging.DebugBegan();

            // Testing the length first keeps a leading separator off the first name.
            if(0 < controlNames.Length)
            {
                controlNames += ", ";
            }
            return controlNames += controlName;
        }

        /// <summary>
        /// 送受信名称の生成
        /// </summary>
        /// <param name="sendOrReceive">Send:送信 Receive:受信</param>
        /// <returns>送受信名称 例)送信</returns>
        public string CreateSendOrReceive(string sendOrReceive)
        {
            // Only the exact, case-sensitive string "Send" maps to the send label. "Receive",
            // "send", an empty string and any other text all map to the receive label. A null
            // argument throws.
            Logging.DebugBegan();

            if (!sendOrReceive.Equals("Send"))
                return Statements.SORReceive;
            
            return Statements.SORSend;
        }

        /// <summary>
        /// RAS接続のチェック
        /// </summary>
        /// <param name="entity">利用者設定エンティティ</param>
        /// <returns>エラー情報</returns>
        public ErrorList CheckRasSettings(Privano.Neo.Zgn.Biz.Entities.UserSettingEntity entity)
        {
            // Checks required companion fields only when a RAS name is set. Each blank field adds
            // its own ErrorInfo with message 10206103 and a fixed control name, so several blank
            // fields give several entries.
            Logging.DebugBegan();

            ErrorList retVal = new ErrorList();

            try
            {
                // A RAS name made only of spaces counts as unset, and then no RAS fields are
                // required.
                if (0 < entity.RasName.Trim().Length)
                {
                    // All entries produced by this method share this one message.
                    var errorMessage = getMessage("10206103");
                    var messageArguments = string.Empty;

                    // Trimming means a value of only spaces counts as empty.
                    if (0 == entity.RasUser.Trim().Length)
                    {
                        retVal.Add(new ErrorInfo(string.Empty, errorMessage, string.Empty,
                        entity.User, string.Empty, new string[] { "txtRasUser" }));

                        messageArguments = createContorolName(messageArguments, Statements.ElementRasUser);
                    }

                    if (0 == entity.RasPassword.Trim().Length)
                    {
                        retVal.Add(new ErrorInfo(string.Empty, errorMessage, string.Empty,
                        entity.User, string.Empty, new string[] { "txtRasPassword" }));

                        messageArguments = createContorolName(messageArguments, Statements.ElementRasPassword);
                    }

                    if (0 == entity.RedialCount.ToString().Trim().Length)
                    {
                        retVal.Add(new ErrorInfo(string.Empty, errorMessage, string.Empty,
                        entity.User, string.Empty, new string[] { "txtRedialCount" }));

                        messageArguments = createContorolName(messageArguments, Statements.ElementRedialCount);
                    }

                    if (0 == entity.RedialInterval.ToString().Trim().Length)
                    {
                        retVal.Add(new ErrorInfo(string.Empty, errorMessage, string.Empty,
                        entity.User, string.Empty, new string[] { "txtRedialInterval" }));

                        messageArguments = createContorolName(messageArguments, Statements.ElementRedialInterval);
                    }
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

            // Any exception, for example a null RAS field, is logged, and the errors gathered so
            // far are returned.
            return retVal;
        }


        /// <summary>
        /// 複合必須チェック
        /// </summary>
        /// <param name="criterias">必須条件</param>
        /// <param name="errorInfoCreator">エラー情報生成処理コールバック</param>
        /// <param name="errorCode">エラーコード</param>
        /// <returns>エラー情報</returns>
        public ErrorList CheckComplexIndispensability(IEnumerable<Func<Boolean>> criterias, Func<string, ErrorInfo> errorInfoCreator, string errorCode)
        {
            // Reports one error only when every criterion returns true. The criteria run in order,
            // and the first false one ends the check with an empty list, so later lambdas are
            // never run. An empty criteria sequence therefore always yields one error. This method
            // has no try block, so an exception from a criterion or from the callback reaches the
            // caller.
            Logging.DebugBegan();

            var retVal = new ErrorList();

            // 満たさない条件が存在すれば、以下は無視する。
            foreach (var criteria in criterias)
            {
                // Returning here on the first false criterion skips evaluation of the rest.
                if (!criteria()) { return retVal; }
            }

            // 全てのチェックを満たせば、エラー情報を設定。
            retVal.Add(
                errorInfoCreator(getMessage(errorCode))
            );

            // The list holds at most one entry.
            return retVal;
        }


        /// <summary>
        /// 文字数チェック
        /// </summary>
        /// <param name="entity">取引情報エンティティ</param>
        /// <param name="isPutLog">ログを出力するかどうか</param>
        /// <returns>エラー情報</returns>
        public ErrorList CheckTextLengthMinValue(Privano.Neo.Zgn.Biz.Entities.SendFileSettingEntity entity, bool isPutLog)
        {
            // Applies the text-length rule to a send-file entity. On failure a single ErrorInfo
            // names both record-length and text-length controls, and when logging is requested two
            // log entries are written, one for each field name.
            Logging.DebugBegan();

            // 初期化
            ErrorList retVal = new ErrorList();

            // 伝送データ長の判定
            if (!checkTextLengthMinValue(entity.TextLength, entity.RecordLength))
            {
                // Both fields are marked because the rule relates the two values, and either one
                // can be changed to fix it.
                string[] control = { "txtRecordLength", "txtTextLength" };
                retVal.Add(new ErrorInfo(string.Empty, getMessage("10206104"),
                    string.Empty, entity.User, entity.File, control));

                if (isPutLog)
                {
                    // The message arguments are user, the send/receive label, file and field name,
                    // and the same code is used for both log lines.
                    putError("10206104", new string[] { entity.User, CreateSendOrReceive(entity.SendOrReceive), entity.File, Statements.ElementRecordLength });
                    putError("10206104", new string[] { entity.User, CreateSendOrReceive(entity.SendOrReceive), entity.File, Statements.ElementTextLength });
                }

            }
            return retVal;
        }


        /// <summary>
        /// 文字数チェック
        /// </summary>
        /// <param name="entity">取引情報エンティティ</param>
        /// <param name="isPutLog">ログを出力するかどうか</param>
        /// <returns>エラー情報</returns>
        public ErrorList CheckTextLengthMinValue(Privano.Neo.Zgn.Biz.Entities.ReceiveFileSettingEntity entity, bool isPutLog)
        {
            // Receive-side twin of the send overload, with the same rule, the same controls and
            // the same two log entries.
            Logging.DebugBegan();

            // 初期化
            ErrorList retVal = new ErrorList();

            // 伝送データ長の判定
            if (!checkTextLengthMinValue(entity.TextLength, entity.RecordLength))
            {
                string[] control = { "txtRecordLength", "txtTextLength" };
                // Uses the same message code as the send overload.
                retVal.Add(new ErrorInfo(string.Empty, getMessage("10206104"), 
                     string.Empty, entity.User, entity.File, control));

                if (isPutLog)
                {
                    putError("10206104", new string[] { entity.User, CreateSendOrReceive(entity.SendOrReceive), entity.File, Statements.ElementRecordLength });
                    putError("10206104", new string[] { entity.User, CreateSendOrReceive(entity.SendOrReceive), entity.File, Statements.ElementTextLength });
                }
            }
            return retVal;
        }


        /// <summary>
        /// 文字数チェック
        /// </summary>
        /// <param name="textLength">文字数</param>
        /// <param name="recordLength">レコード長</param>
        /// <returns>true:OK false:NG</returns>
        private Boolean checkTextLengthMinValue(int textLength, int recordLength)
        {
            Logging.DebugBegan();

            // The text length must be at least the record length plus 5. For example, a record
            // length of 120 requires a text length of 125 or more, so 124 fails and 125 passes.
            return textLength >= recordLength + 5 ? true: false;
        }


        /// <summary>
        /// 送信データファイル名チェック
        /// </summary>
        /// <param name="entity">取引情報エンティティ</param>
        /// <param name="isPutLog">ログを出力するかどうか</param>
        /// <returns>エラー情報</returns>
        public ErrorList CheckSendDataFile(Privano.Neo.Zgn.Biz.Entities.SendFileSettingEntity entity,bool isPutLog)
        {
            // Fails when the send data file name is empty or only spaces. A null name throws at
            // Trim, and this method does not catch it.
            Logging.DebugBegan();

            // 初期化
            ErrorList retVal = new ErrorList();

            // 送信データファイル名の判定
            if (string.IsNullOrEmpty(entity.SendDataFile.Trim()))
            {
                string[] control = { "txtSendDataFile" };
                retVal.Add(new ErrorInfo(string.Empty, getMessage("10206105"),
                     string.Empty, entity.User, entity.File, control));

                // Logging is optional so callers can collect errors without writing them to the
                // log.
                if (isPutLog)
                    putError("10206105", new string[] { entity.User, CreateSendOrReceive(entity.SendOrReceive), entity.File, Statements.ElementSendDataFile });
            }

            return retVal;
        }


        /// <summary>
        /// 受信データファイル名チェック
        /// </summary>
        /// <param name="entity">取引情報エンティティ</param>
        /// <param name="isPutLog">ログを出力するかどうか</param>
        /// <returns>エラー情報</returns>
        public ErrorList CheckReceiveDataFile(Privano.Neo.Zgn.Biz.Entities.ReceiveFileSettingEntity entity, bool isPutLog)
        {
            // Fails when the receive data file name is empty or only spaces. A null name throws at
            // Trim, and nothing here catches it.
            Logging.DebugBegan();

            // 初期化
            ErrorList retVal = new ErrorList();

            // 受信データファイル名の判定
            if (string.IsNullOrEmpty(entity.ReceiveDataFile.Trim()))
            {
                string[] control = { "txtReceiveDataFile" };
                retVal.Add(new ErrorInfo(string.Empty, getMessage("10206106"),
                    string.Empty, entity.User, entity.File, control));

                if (isPutLog)
                    putError("10206106", new string[] { entity.User, CreateSendOrReceive(entity.SendOrReceive), entity.File, Statements.ElementSendDataFile });
            }
            return retVal;
        }

        /// <summary>
        /// 利用者名の重複チェック
        /// </summary>
        /// <param name="userEntity">利用者設定エンティティ</param>
        /// <param name="mode">画面の処理モード</param>
        /// <param name="isPutLog">ログを出力するかどうか</param>
        /// <param name="treeEntity">ツリー設定エンティティ</param>
        /// <returns>エラー情報</returns>
        public ErrorList CheckDuplicateUser(Privano.Neo.Zgn.Biz.Entities.UserSettingEntity userEntity,
            string mode, bool isPutLog, Entity treeEntity)
        {
            // Finds User elements in the tree whose Name equals the entity's user name using
            // ordinal, case-sensitive string equality. The query is deferred and is enumerated
            // twice, once by Count and once by foreach. Once the threshold is reached, one
            // ErrorInfo is added and one log entry is written for every match. For example, in Add
            // mode with one existing "A", adding "A" yields one error. In Edit mode with two "A"
            // entries, it yields two errors.
            Logging.DebugBegan();

            // 初期化
            ErrorList retVal = new ErrorList();

            try
            {
                // 利用者取得
                var xeUsers =
                    from users in ((XDocument)treeEntity.GetSource()).Root.Elements("User")
                    where users.Element("Name").Value.Equals(userEntity.User)
                    orderby users.Element("Name").Value
                    select users;

                // イベント毎にチェック数を変化する。
                // Add：1（自分自身の存在）がいたらエラー
                // Edit：2（自分自身の存在）がいたらエラー
                var checkNumend = mode.Equals("Edit") ? 2 : 1;
                // Any mode string other than exactly "Edit" uses the threshold of 1.
                if (checkNumend <= xeUsers.Count())
                {
                    // 取得した情報数（エラー情報）のエラー情報確保
                    foreach (XElement xeUser in xeUsers)
                    {
                        // Each error is attached to the user-name control, and the user name is
                        // taken from the matching XML element.
                        string[] control = { "txtUser" };
                        retVal.Add(new ErrorInfo(string.Empty, getMessage("10206101"),
                             string.Empty, xeUser.Element("Name").Value, string.Empty, control));
                        // Every match writes a log line with the same argument, so one duplicate
                        // produces as many identical lines as there are matches.
                        if (isPutLog)
                            putError("10206101", new string[] { userEntity.User });
                    }
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

            return retVal;
        }


        /// <summary>
        /// 送受信区分と取引名の重複チェック
        /// </summary>
        /// <param name="xeFiles">ファイルの情報</param>
        /// <param name="mode">画面の処理モード</param>
        /// <param name="user">ユーザー名</param>
        /// <param name="isPutLog">ログを出力するかどうか</param>
        /// <returns>エラー情報</returns>
        private ErrorList checkDuplicateFile(IEnumerable<XElement> xeFiles, string mode,
            string user, bool isPutLog)
        {
            // Shares the threshold logic of CheckDuplicateUser, but works on file elements that
            // the caller has already filtered. One error per matching element is produced once the
            // count reaches the mode threshold, and each error carries that element's own name.
            Logging.DebugBegan();

            // 初期化
            ErrorList retVal = new ErrorList();

            try
            {
                // イベント毎にチェック数を変化する。
                // Add：1（自分自身の存在）がいたらエラー
                // Edit：2（自分自身の存在）がいたらエラー
                var checkNumend = mode.Equals("Edit") ? 2 : 1;
                // Count enumerates the caller's deferred query. The foreach below enumerates it
                // again.
                if (checkNumend <= xeFiles.Count())
                {
                    // 取得した情報数（エラー情報）のエラー情報確保
                    foreach (var xeFile in xeFiles)
                    {
                        string[] control = { "txtFile" };
                        retVal.Add(new ErrorInfo(string.Empty, getMessage("10206102"),
                             string.Empty, user, xeFile.Element("Name").Value, control));
                        // The send/receive label comes from the matched element's SendOrReceive
                        // value, not from the caller.
                        if (isPutLog)
                            putError("10206102", new string[] { user , CreateSendOrReceive(xeFile.Element("SendOrReceive").Value), xeFile.Element("Name").Value });
                    }
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

            return retVal;
        }


        /// <summary>
        /// 送受信区分と取引名の重複チェック
        /// </summary>
        /// <param name="fileEntity">取引情報エンティティ</param>
        /// <param name="mode">画面の処理モード</param>
        /// <param name="isPutLog">ログを出力するかどうか</param>
        /// <param name="treeEntity">ツリー設定エンティティ</param>
        /// <returns>エラー情報</returns>
        public ErrorList CheckDuplicateFile(Privano.Neo.Zgn.Biz.Entities.SendFileSettingEntity fileEntity, string mode,
            bool isPutLog, Entity treeEntity)
        {
            // Selects File elements under users whose Name equals the entity's user, keeping only
            // those that match both the file name and the SendOrReceive value. The same file name
            // used once for sending and once for receiving is therefore not a duplicate. Returns
            // null if building or checking the query throws.
            Logging.DebugBegan();

            // 初期化
            ErrorList retVal = null;

            try
            {
                // ファイル取得
                var xeFiles =
                    from xeUsers in ((XDocument)treeEntity.GetSource()).Root.Elements("User").Where(users => users.Element("Name").Value.Equals(fileEntity.User)).OrderBy(users => users.Element("Name").Value)
                    from xeFile in xeUsers.Elements("File").Where(files => files.Element("Name").Value.Equals(fileEntity.File)
                        && files.Element("SendOrReceive").Value.Equals(fileEntity.SendOrReceive))
                    orderby xeFile.Element("Name").Value
                    select xeFile;

                // The query has not run yet. It is evaluated inside checkDuplicateFile, whose own
                // catch handles failures that occur during evaluation.
                retVal = checkDuplicateFile(xeFiles, mode, fileEntity.User, isPutLog);
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

            return retVal;
        }


        /// <summary>
        /// 送受信区分と取引名の重複チェック
        /// </summary>
        /// <param name="fileEntity">取引情報エンティティ</param>
        /// <param name="mode">画面の処理モード</param>
        /// <param name="isPutLog">ログを出力するかどうか</param>
        /// <param name="treeEntity">ツリー設定エンティティ</param>
        /// <returns>エラー情報</returns>
        public ErrorList CheckDuplicateFile(Privano.Neo.Zgn.Biz.Entities.ReceiveFileSettingEntity fileEntity, string mode,
            bool isPutLog, Entity treeEntity)
        {
            // Same query as the send overload, applied to a receive-file entity, so it also keys
            // on both name and SendOrReceive.
            Logging.DebugBegan();

            // 初期化
            ErrorList retVal = null;

            try
            {
                // ファイル取得
                var xeFiles =
                    from xeUsers in ((XDocument)treeEntity.GetSource()).Root.Elements("User").Where(users => users.Element("Name").Value.Equals(fileEntity.User)).OrderBy(users => users.Element("Name").Value)
                    from xeFile in xeUsers.Elements("File").Where(files => files.Element("Name").Value.Equals(fileEntity.File)
                        && files.Element("SendOrReceive").Value.Equals(fileEntity.SendOrReceive))
                    orderby xeFile.Element("Name").Value
                    select xeFile;

                // The duplicate threshold is decided by mode inside checkDuplicateFile.
                retVal = checkDuplicateFile(xeFiles, mode, fileEntity.User, isPutLog);
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

            return retVal;
        }


        /// <summary>
        /// 利用者情報の情報チェック
        /// </summary>
        /// <param name="user">利用者名</param>
        /// <param name="sendOrReceive">送信か受信か</param>
        /// <param name="file">取引名</param>
        /// <param name="treeEntity">ツリー設定エンティティ</param>
        /// <returns>エラー情報</returns>
        public ErrorList CheckZgnFile(string user, string sendOrReceive, string file, Entity treeEntity)
        {
            // Chooses the check set from sendOrReceive. A null or empty value validates the user,
            // "Send" validates a send file, "Receive" validates a receive file, and any other
            // value returns an empty list. Each branch reloads the stored entity through Edit and
            // runs the duplicate checks in "Edit" mode, so the stored entry itself counts once. An
            // exception stops the remaining checks but keeps the errors already gathered.
            Logging.DebugBegan();

            // 初期化
            ErrorList retVal = new ErrorList();

            try
            {
                if (string.IsNullOrEmpty(sendOrReceive))
                {
                    // 利用者情報存在チェック
                    UserSetting userObj = new UserSetting();
                    // The user setting is loaded by name, and every check in this branch reads
                    // this entity.
                    Privano.Neo.Zgn.Biz.Entities.UserSettingEntity userEntity = (Privano.Neo.Zgn.Biz.Entities.UserSettingEntity)userObj.Edit(user, true);

                    // 制約チェック
                    retVal.AddRange(CheckNameReceiveBox(userEntity.User, string.Empty, ZgnBiz.SettingType.User));
                    // Logging is switched on for this duplicate check.
                    retVal.AddRange(CheckDuplicateUser(userEntity, "Edit", true, treeEntity));
                    // Reports 10206017 when proxy mode is Valid and the proxy server is empty. The
                    // server test runs only when the mode test passes.
                    retVal.AddRange(CheckComplexIndispensability(new Func<Boolean>[]
                    {
                        () => ProxyModeValues.Valid.ToString().Equals(userEntity.ProxyMode),
                        () => userEntity.ProxyServerServer == string.Empty,
                    }, errorMessage => new ErrorInfo(string.Empty, errorMessage, string.Empty, userEntity.User, string.Empty, new string[] { }), "10206017"));
                    // Reports 10206018 when SSL certification is True and no certificate file is
                    // set.
                    retVal.AddRange(CheckComplexIndispensability(new Func<Boolean>[]
                    {
                        () => SSLVerifyValues.True.ToString().Equals(userEntity.SSLCertificationType),
                        () => userEntity.SSLCertFile == string.Empty,
                    }, errorMessage => new ErrorInfo(string.Empty, errorMessage, string.Empty, userEntity.User, string.Empty, new string[] { }), "10206018"));
                    // With isMatch false, an error is raised for each listed element whose value
                    // does not match the SSLCertFile pattern. The next line does the same for the
                    // private key.
                    retVal.AddRange(CheckRestriction(userEntity, RestrictionType.SSLCertFile, false));
                    retVal.AddRange(CheckRestriction(userEntity, RestrictionType.SSLPrivateKey, false));
                    // The user settings object is released before the branch ends.
                    userObj = null;
                }
                else if (sendOrReceive.Equals("Send"))
                {
                    // 取引情報存在チェック
                    SendFileSetting fileObj = new SendFileSetting();
                    // Loads the stored send-file entity for this user and file, and the send-side
                    // checks below use it.
                    Privano.Neo.Zgn.Biz.Entities.SendFileSettingEntity fileEntity = (Privano.Neo.Zgn.Biz.Entities.SendFileSettingEntity)fileObj.Edit(user, file, true);

                    // 制約チェック
                    retVal.AddRange(CheckNameReceiveBox(fileEntity.User, fileEntity.File, ZgnBiz.SettingType.Send));
                    // In Edit mode, two or more entries with this name and direction count as
                    // duplicates.
                    retVal.AddRange(CheckDuplicateFile(fileEntity, "Edit", true, treeEntity));
                    retVal.AddRange(CheckTextLengthMinValue(fileEntity, true));
                    // Every element listed for AbsolutePath under Send must match its pattern,
                    // otherwise an error is added for that element.
                    retVal.AddRange(CheckRestriction(fileEntity, RestrictionType.AbsolutePath, false));
                }
                else if (sendOrReceive.Equals("Receive"))
                {
                    // 取引情報存在チェック
                    ReceiveFileSetting fileObj = new ReceiveFileSetting();
                    // Loads the stored receive-file entity, and the receive-side checks below use
                    // it.
                    Privano.Neo.Zgn.Biz.Entities.ReceiveFileSettingEntity fileEntity = (Privano.Neo.Zgn.Biz.Entities.ReceiveFileSettingEntity)fileObj.Edit(user, file, true);

                    // 制約チェック
                    retVal.AddRange(CheckNameReceiveBox(fileEntity.User, fileEntity.File, ZgnBiz.SettingType.Receive));
                    // Duplicate detection is limited to receive entries with the same name.
                    retVal.AddRange(CheckDuplicateFile(fileEntity, "Edit", true, treeEntity));
                    retVal.AddRange(CheckTextLengthMinValue(fileEntity, true));
                    // The AbsolutePath elements listed for Receive must match their pattern.
                    retVal.AddRange(CheckRestriction(fileEntity, RestrictionType.AbsolutePath, false));
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

            // The combined list is returned, even when an exception cut the checks short.
            return retVal;
        }
    }
}
