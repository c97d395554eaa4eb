/*
 * Loads the client certificate used for the exchange, either from a file in the Cert folder beside
 * the executing assembly or from the Windows certificate stores. Store certificates are limited to
 * those whose private key lives on a hardware device. When several such certificates are found,
 * the user picks one in the standard selection dialog. The Get methods extract single attributes
 * such as CN or O from the subject text. Failures set the static LastResult to FatalError before
 * the exception leaves the method.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Security.Cryptography;
using System.Security.Cryptography.X509Certificates;
using Privano.Neo;
using Privano.Neo.JxClient;

namespace Privano.Neo.Security
{
    /// <summary>
    /// 証明書を扱う
    /// </summary>
    public class Certificates
    {
        /// <summary>
        /// 処理区分
        /// </summary>
        public enum Result
        {
            /// <summary>
            /// Only FatalError is ever assigned by the methods here; LastResult starts as OK.
            /// </summary>
            OK = 0,
            /// <summary>証明書が見つからない場合</summary>
            NoFile = 1,
            /// <summary>致命的なエラーの場合</summary>
            FatalError = 2,
        };

        private const string CERT_DIRECTORY = "Cert";

        /// <summary>
        /// These three store names are searched in each store location, giving six stores across
        /// CurrentUser and LocalMachine.
        /// </summary>
        private static readonly StoreName[] StoreScanningUSBTokenCertificate = {
            StoreName.My, StoreName.TrustedPeople, StoreName.AddressBook
        };

        /// <summary>
        /// Static and shared by all callers of this class.
        /// </summary>
        private static Result lastResult = Result.OK;

        #region public

        /// <summary>
        /// 処理区分を取得する
        /// </summary>
        /// <value>The last result.</value>
        public static Result LastResult
        {
            get { return lastResult; }
        }

        #endregion

        /// <summary>
        /// Private constructor, since every member is static.
        /// </summary>
        private Certificates()
        {
            Logging.DebugBegan();
        }

        /// <summary>
        /// ファイルを使用してクライアント証明書を取得する
        /// </summary>
        /// <param name="certificateFile">証明書ファイル名</param>
        /// <returns>X509Certificateオブジェクト</returns>
        /// <exception cref="System.Exception">証明書取得時の致命的な例外</exception>
        public static X509Certificate ClientCertificates(string certificateFile)
        {
            //ログ出力
            Logging.DebugBegan();

            //基準となるフォルダを設定する
            string folder = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
            string fileName = string.Format("{0}\\{1}\\{2}", folder, CERT_DIRECTORY, certificateFile);

            try
            {
                // Load errors, such as a missing file or an unreadable format, set FatalError and
                // are rethrown to the caller.
                return new X509Certificate2(fileName);
            }
            catch (Exception ex)
            {
                lastResult = Result.FatalError;
                throw ex;
            }
        }

        /// <summary>
        /// ファイルとパスワード認証を使用してクライアント証明書を取得する
        /// </summary>
        /// <param name="certificateFile">証明書ファイル名</param>
        /// <param name="password">証明書に設定されているパスワード</param>
        /// <returns>X509Certificateオブジェクト</returns>
        /// <exception cref="System.Exception">証明書取得時の致命的な例外</exception>
        public static X509Certificate ClientCertificates(string certificateFile, string password)
        {
            //ログ出力
            Logging.DebugBegan();

            //基準となるフォルダを設定する
            var folder = Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
            var fileName = string.Format("{0}\\{1}\\{2}", folder, CERT_DIRECTORY, certificateFile);

            try
            {
                // The password unlocks a PKCS#12 file. A wrong password makes the constructor
                // throw, which sets FatalError.
                return new X509Certificate2(fileName, password);
            }
            catch (Exception ex)
            {
                lastResult = Result.FatalError;
                throw ex;
            }
        }

        /// <summary>
        /// 証明書ストアから、電子証明書を取得する
        /// </summary>
        /// <returns>X509Certificateオブジェクト</returns>
        /// <exception cref="System.Exception">証明書取得時の致命的な例外</exception>
        public static X509Certificate ClientCertificatesAtHardwares()
        {
            //ログ出力
            Logging.DebugBegan();

            // Keeps a certificate only if it has a private key held by a CSP whose key container
            // is on a hardware device. Reading PrivateKey can throw for some keys, and such
            // certificates are treated as not matching.
            var filterAtPrivateKey = new Func<X509Certificate2, bool>(c =>
            {
                //秘密鍵を持っている且つ秘密鍵がICカードである場合にフィルタリング
                try
                {
                    return c.HasPrivateKey && c.PrivateKey is ICspAsymmetricAlgorithm
                        ? ((ICspAsymmetricAlgorithm)c.PrivateKey).CspKeyContainerInfo.HardwareDevice : false;
                }
                catch (Exception)
                {
                    return false;
                }
            });

            /*
                電子証明書をストアから探します｡
                <ストアロケーション>
                <スコープ> <サブスコープ>
                　My               個人の証明書ストア
                　TrustedPeople    信頼された個人のストア
                　AddressBook      その他の人
                   CERT_SYSTEM_STOREと組み合わせて使う場合は
                　    Ca            中間証明機関
                　    Root          信頼されたルート証明機関
            */

            X509Store CertificatesStore = null;
            var allCertificates = new X509Certificate2Collection();

            // Visits every StoreLocation value with each of the three store names.
            // OpenExistingOnly prevents creating a store that does not exist, and a store that
            // fails to open or read is skipped.
            foreach (StoreLocation location in Enum.GetValues(typeof(StoreLocation)))
            {
                foreach (StoreName storeName in StoreScanningUSBTokenCertificate)
                {
                    try
                    {
                        CertificatesStore = new X509Store(storeName, location);
                        CertificatesStore.Open(OpenFlags.OpenExistingOnly);

                        //秘密鍵による条件でフィルタリング
                        var addCertificates = CertificatesStore.Certificates.OfType<X509Certificate2>()
                            .Where(c => filterAtPrivateKey(c));

                        // addCertificates is a lazy query, so the filter runs again when the loop
                        // below enumerates it. Each match is written to the debug log with
                        // location, store, issuer, serial number, subject and thumbprint.
                        allCertificates.AddRange(addCertificates.ToArray());

                        foreach (var add in addCertificates)
                        {
                            Logging.Debug(new string[]{
                                location.ToString(),
                                storeName.ToString(),
                                add.Issuer,
                                add.SerialNumber,
                                add.Subject,
                                add.Thumbprint});
                        }
                    }
                    catch (Exception)
                    {
                        //NOP
                    }
                    finally
                    {
                        try
                        {
                            // Close runs after each attempt, and its own errors are ignored so one
                            // bad store does not end the scan.
                            CertificatesStore.Close();
                        }
                        catch (Exception)
                        {
                            //NOP
                        }
                    }
                }
            }

            //存在する証明書が複数存在する場合は
            //ダイアログを表示し、どれかを選択させる
            if (1 < allCertificates.Count)
            {
                // With two or more candidates the user must choose one. Cancelling the dialog
                // returns an empty collection, which the check below turns into an exception. A
                // single candidate is returned without a dialog.
                allCertificates = X509Certificate2UI.SelectFromCollection(
                        allCertificates
                    ,   Utility.GetValueOfStatements("CertSelectionDialogTitle")
                    ,   null
                    ,   X509SelectionFlag.SingleSelection);
            }

            //見付からなければ終わる
            if (null == allCertificates || allCertificates.Count < 1)
            {
                // No candidate, or no selection, ends in a KeyNotFoundException carrying the
                // NoSelectedCertificate statement.
                lastResult = Result.FatalError;
                throw (new KeyNotFoundException(
                    Utility.GetValueOfStatements("NoSelectedCertificate")));
            }

            //見付かった
            return allCertificates[0];
        }

        /// <summary>
        /// CN取得
        /// </summary>
        public static String GetCn(X509Certificate certificate)
        {
            Logging.DebugBegan();

            // The search ignores case, so "ou", "o" and the other lowercase keys in the
            // callers below also match uppercase attribute names.
            return GetSubjectElement(certificate, "CN");
        }

        /// <summary>
        /// OU取得
        /// </summary>
        public static String GetOrganizationUnit(X509Certificate certificate)
        {
            Logging.DebugBegan();

            return GetSubjectElement(certificate, "ou");
        }

        /// <summary>
        /// O取得
        /// </summary>
        public static String GetOrganization(X509Certificate certificate)
        {
            Logging.DebugBegan();

            // "o=" does not occur inside "OU=", so a subject holding both still resolves this key
            // to the O attribute.
            return GetSubjectElement(certificate, "o");
        }

        /// <summary>
        /// L取得
        /// </summary>
        public static String GetLocality(X509Certificate certificate)
        {
            Logging.DebugBegan();

            return GetSubjectElement(certificate, "l");
        }

        /// <summary>
        /// ST取得
        /// </summary>
        public static String GetState(X509Certificate certificate)
        {
            Logging.DebugBegan();

            return GetSubjectElement(certificate, "st");
        }

        /// <summary>
        /// C取得
        /// </summary>
        public static String GetCountry(X509Certificate certificate)
        {
            Logging.DebugBegan();

            return GetSubjectElement(certificate, "c");
        }

        /// <summary>
        /// Subject要素を取得する
        /// </summary>
        /// <param name="certificate">証明書</param>
        /// <param name="key">情報のキー</param>
        /// <returns>情報の値. 情報がない場合はStringの空 </returns>
        protected static string GetSubjectElement(X509Certificate certificate, string key)
        {
            Logging.DebugBegan();

            //「"」を除く
            string subject = certificate.Subject.Replace("\"", string.Empty);
            // Quotes are removed first, so quoted values come out without them.
            subject = subject.Replace("\"", string.Empty);

            //キーによって取得位置を決める
            int startPoint = subject.IndexOf(key + "=", StringComparison.OrdinalIgnoreCase);
            // The key plus "=" is matched at its first occurrence anywhere in the text, ignoring
            // case. Example: subject "CN=abc, O=Court, C=JP" with key "o" finds "O=" at 8, so the
            // value starts at 10. The next ", " is at 15, so endPoint becomes 16 and the cut gives
            // "Court,", whose trailing comma is then removed to give "Court".
            if (0 > startPoint)
            {
                //情報なし
                return string.Empty;
            }

            //ターゲットの位置
            startPoint += key.Length + 1;
            //終了位置を「, 」までにする
            int endPoint = subject.IndexOf(", ", startPoint) + 1;
            // With no following ", " the value runs to the end of the string. Example: "CN=abc,
            // O=x" yields "abc," and the trailing comma is then removed.
            if (0 >= endPoint)
                endPoint = subject.Length;

            // A value that itself contains ", " is cut at the first ", ".
            subject = subject.Substring(startPoint, endPoint - startPoint);

            //「,」が最後なら除く
            if (subject.Substring(subject.Length - 1, 1).Equals(","))
            {
                subject = subject.Substring(0, subject.Length - 1);
            }
            return subject;
        }

        /// <summary>
        /// 発行者要素を取得する
        /// </summary>
        /// <param name="certificate">証明書</param>
        /// <param name="key">情報のキー</param>
        /// <returns>情報の値. 情報がない場合はStringの空 </returns>
        protected static string GetIssuerElement(X509Certificate certificate, string key)
        {
            // Same parsing as GetSubjectElement, applied to the issuer name instead of the
            // subject.
            Logging.DebugBegan();

            //「"」を除く
            string subject = certificate.Issuer.Replace("\"", string.Empty);
            subject = subject.Replace("\"", string.Empty);

            //キーによって取得位置を決める
            int startPoint = subject.IndexOf(key + "=", StringComparison.OrdinalIgnoreCase);
            if (0 > startPoint)
            {
                //情報なし
                return string.Empty;
            }

            //ターゲットの位置
            startPoint += key.Length + 1;
            //終了位置を「, 」までにする
            int endPoint = subject.IndexOf(", ", startPoint) + 1;
            // Without a following ", " the value runs to the end of the issuer text, so the last
            // attribute comes back whole.
            if (0 >= endPoint)
                endPoint = subject.Length;

            subject = subject.Substring(startPoint, endPoint - startPoint);

            //「,」が最後なら除く
            if (subject.Substring(subject.Length - 1, 1).Equals(","))
            {
                subject = subject.Substring(0, subject.Length - 1);
            }

            return subject;
        }
    }
}
