/*
 * Validates installer license input and stores license data through
 * NeoInstallSystem.WriteSystemSettings. WriteLicenseInfo is the entry point for storing data. It
 * calls CheckSerialAndLicensekey first, and only after an OK result does it call setLicenses,
 * which writes SerialNo, LicenseKey, InstallDate and LicenseRenewalDate. A serial and license key
 * that are both empty (not null) are treated as an evaluation install. For that case setLicenses
 * builds a key with getEvaluationLicenseKey from a 15-byte buffer that holds an expiry 30 days
 * ahead. CheckFunctionLicense is a separate check: it decrypts a key with its serial and tests one
 * permission bit. Results come back as the integer codes declared at the top of the class, except
 * where exceptions are rethrown.
 */
using System;
namespace NeoInstall {
    //クラス概要：ライセンス処理
    class NeoInstallLicense {
        //定数:OS＝クライアント
        private const Int16 OS_CLIENT = 0;
        //定数:OS＝サーバ
        private const Int16 OS_SERVER = 1;
        //定数:OS＝未定義
        private const Int16 OS_UNSUPPORTED = -1;
        //定数:30日プラス分
        private const int LIMITED_DAYS_PLUS = 30;
        //戻り値＝ライセンス情報チェック正常
        private const int RETURN_LICENSE_CHECK_OK = 50;
        //戻り値＝ライセンス情報チェック異常
        private const int RETURN_LICENSE_CHECK_INVALID = 51;
        //戻り値＝ライセンス情報チェック異常 セットアップ版製品コード不正
        private const int RETURN_LICENSE_CHECK_PRODUCT_ERROR = 52;
        //戻り値＝ライセンス情報チェック異常 OS未サポート
        private const int RETURN_LICENSE_CHECK_OS_UNSUPPORTED = 53;
        //戻り値＝異常終了 入力データ不正
        private const int RETURN_LICENSE_CHECK_INPUT_DATA_ERROR = 54;
        //戻り値＝ライセンス情報チェック異常 例外
        private const int RETURN_LICENSE_CHECK_ERROR = 55;
        //戻り値＝ライセンス情報レジストリ書き込み正常
        private const int RETURN_LICENSE_SET_OK = 60;
        //戻り値＝ライセンス情報レジストリ書き込み異常
        private const int RETURN_LICENSE_SET_ERROR = 61;
        //内部変数：シリアル番号
        private static string license_serial = null;
        //内部変数：ライセンスキー
        private static string license_licensekey = null;
        //内部変数：初回インストール日
        private static string license_installdate = null;
        //内部変数：更新日
        private static string license_renewaldate = null;

        //メソッド概要：シリアル/ライセンスキーのライセンスチェック
        //戻り値：RETURN_LICENSE_CHECK_OK
        //       ：RETURN_LICENSE_CHECK_INVALID
        //       ：RETURN_LICENSE_CHECK_PRODUCT_ERROR
        //       ：RETURN_LICENSE_CHECK_OS_UNSUPPORTED
        //       ：RETURN_LICENSE_CHECK_INPUT_DATA_ERROR
        //       ：RETURN_LICENSE_CHECK_ERROR
        //引数：serial..............シリアル
        //     ：licensekey.........ライセンスキー
        public static int CheckSerialAndLicensekey(string serial, string licensekey) {
            NeoInstallMain.debug("[NeoInstallLicense]::[CheckSerialAndLicensekey]--CheckSerialAndLicensekey");
            //プラットフォームをとりあえずクライアントに設定しておく
            int platform = OS_CLIENT;
            // Every exception inside this block is logged and rethrown, so callers must catch it;
            // WriteLicenseInfo turns such an exception into RETURN_LICENSE_SET_ERROR.
            try {
                //製品版／評価版かのチェック
                NeoInstallMain.debug("[NeoInstallLicense]::[CheckSerialAndLicensekey]製品版／評価版かのチェック");
                // The evaluation case needs both strings to be non-null and of length zero. A null
                // serial or null key is not the evaluation case: it falls through to the
                // product-key checks below, and the null reaches the encryption library.
                if (serial != null && serial.Length == 0 && licensekey != null && licensekey.Length == 0) {
                    NeoInstallMain.debug("[NeoInstallLicense]::[CheckSerialAndLicensekey]評価版");
                    //ここで正常として抜ける
                    return RETURN_LICENSE_CHECK_OK;
                }
                NeoInstallMain.debug("[NeoInstallLicense]::[CheckSerialAndLicensekey]製品版");
                // ここからが本格的なライセンスキーチェック
                NeoInstallMain.debug("[NeoInstallLicense]::[CheckSerialAndLicensekey]licensekey=" + (string.IsNullOrEmpty(licensekey) ? licensekey : "****"));
                NeoInstallMain.debug("[NeoInstallLicense]::[CheckSerialAndLicensekey]serial=" + serial);

                // プラットフォームの取得
                string os_type_str = null;
                // The platform text is upper-cased so the Contains tests match regardless of case.
                // Here UNSUPPORTED is tested before SERVER, so text that contains both counts as
                // unsupported.
                os_type_str = NeoInstallCommon.GetPlatform().ToUpper();
                NeoInstallMain.debug("[NeoInstallLicense]::[CheckSerialAndLicensekey]os_type_str=" + os_type_str);
                if (os_type_str.Contains("UNSUPPORTED")) {
                    platform = OS_UNSUPPORTED;
                }
                else if(os_type_str.Contains("SERVER")){
                    platform = OS_SERVER;
                }
                else {
                    platform = OS_CLIENT;
                }

                //OS未サポート
                if (platform == OS_UNSUPPORTED) {
                    // An unsupported OS ends the check before the serial or the key is inspected.
                    NeoInstallMain.debug("[NeoInstallLicense]::[CheckSerialAndLicensekey]OSが未サポート終了");
                    return RETURN_LICENSE_CHECK_OS_UNSUPPORTED;
                }
                //OS=サーバーなら
                if (platform == OS_SERVER) {
                    // Only server platforms get a serial format check. On a client OS the serial
                    // goes straight to ValidateLicenseKey without any length test.
                    NeoInstallMain.debug("[NeoInstallLicense]::[CheckSerialAndLicensekey]OSはサーバー");
                    //シリアル番号の入力フォーマットのチェック
                    if (serial != null && serial.Length == 8) {
                        // With a length of exactly 8, Substring(1, 1) is the second character. A
                        // serial such as 'xCxxxxxx' is rejected on a server OS with PRODUCT_ERROR;
                        // any other second character passes on to key validation.
                        NeoInstallMain.debug("[NeoInstallLicense]::[CheckSerialAndLicensekey]シリアル番号の入力フォーマットは正しい =" + serial.Substring(1, 1));
                        //シリアルがC(クライアント)なのにOS=サーバーならここで不正終了

                        if (serial.Substring(1, 1).Equals("C") && (platform == OS_SERVER))
                        {
                            NeoInstallMain.debug("[NeoInstallLicense]::[CheckSerialAndLicensekey]サーバOSに対しクライアントキー不正使用終了");
                            return RETURN_LICENSE_CHECK_PRODUCT_ERROR;
                        }
                    }
                    else {
                        // On a server OS, a null serial or a serial of any length other than 8
                        // ends here with INPUT_DATA_ERROR.
                        NeoInstallMain.debug("[NeoInstallLicense]::[CheckSerialAndLicensekey]シリアル番号入力フォーマット不正終了");
                        return RETURN_LICENSE_CHECK_INPUT_DATA_ERROR;
                    }
                }

                // ライセンスのチェック
                Privano.Neo.Encrypt my_encrypt = new Privano.Neo.Encrypt();
                // ValidateLicenseKey decides validity from the key and the serial together; a
                // false result maps to RETURN_LICENSE_CHECK_INVALID.
                if (!my_encrypt.ValidateLicenseKey(licensekey, serial))
                {
                    NeoInstallMain.debug("[NeoInstallLicense]::[CheckSerialAndLicensekey]ライセンスチェック不正終了");
                    return RETURN_LICENSE_CHECK_INVALID;
                }

                NeoInstallMain.debug("[NeoInstallLicense]::[CheckSerialAndLicensekey]ライセンスチェック正常終了");
                return RETURN_LICENSE_CHECK_OK;
            }
            catch (Exception ex)
            {
                NeoInstallMain.debug("[NeoInstallLicense]::[CheckSerialAndLicensekey]ライセンスチェックにて例外発生。例外情報=" + ex.ToString());
                throw ex;
            }
        }

        //メソッド概要：レジストリにライセンス情報の書き込み
        //戻り値：RETURN_LICENSE_SET_OK
        //       ：RETURN_LICENSE_SET_ERROR
        //		 ：RETURN_LICENSE_CHECK_OK
        //       ：RETURN_LICENSE_CHECK_INVALID
        //       ：RETURN_LICENSE_CHECK_PRODUCT_ERROR
        //       ：RETURN_LICENSE_CHECK_OS_UNSUPPORTED
        //       ：RETURN_LICENSE_CHECK_INPUT_DATA_ERROR
        //       ：RETURN_LICENSE_CHECK_ERROR
        //
        //引数：is_maintenance..メンテナンスフラグ（true=メンテナンス、false=新規インストール）
        //	  ：serial..........シリアル
        //     ：licensekey.....ライセンスキー

        public static int WriteLicenseInfo(bool isMaintenance, string serial, string licensekey)
        {
            // The outer try catches anything the inner handler does not. That includes exceptions
            // raised by the blanking writes in setLicenses' own catch block, and all of them
            // return RETURN_LICENSE_SET_ERROR.
            try {
                NeoInstallMain.debug("[NeoInstallLicense]::[WriteLicenseInfo]--WriteLicenseInfo");

                NeoInstallMain.debug("[NeoInstallLicense]::[WriteLicenseInfo]ライセンスチェック");
                int license_ret = RETURN_LICENSE_CHECK_INVALID;

                try {
                    // Codes 51 to 54 from the check are passed straight back to the caller with
                    // nothing written. WriteLicenseInfo can therefore return either a CHECK code
                    // or a SET code.
                    license_ret = CheckSerialAndLicensekey(serial,licensekey);
                    if (license_ret != RETURN_LICENSE_CHECK_OK) {
                        NeoInstallMain.debug("[NeoInstallLicense]::[WriteLicenseInfo]ライセンスチェックで異常が発生しました");
                        //ライセンス情報異常を返す
                        return license_ret;
                    }
                }
                catch (Exception ex)
                {
                    // An exception from the check is reported as RETURN_LICENSE_SET_ERROR, not as
                    // RETURN_LICENSE_CHECK_ERROR.
                    NeoInstallMain.debug("[NeoInstallLicense]::[WriteLicenseInfo]ライセンスチェックで例外発生。例外情報=" + ex.ToString());
                    //例外時の戻り値をセット
                    return RETURN_LICENSE_SET_ERROR;
                }
                //ライセンス情報(シリアル／ライセンスキー／日時)をセット
                setLicenses(isMaintenance, serial, licensekey);
                // setLicenses handles most of its own failures. Reaching this line returns SET_OK
                // even when setLicenses fell back to an evaluation key or blanked the settings.
                NeoInstallMain.debug("[NeoInstallLicense]::[WriteLicenseInfo]ライセンス情報書き込み処理完了");
                //終了
                return RETURN_LICENSE_SET_OK;
            }
            catch (Exception ex){
                NeoInstallMain.debug("[NeoInstallLicense]::[WriteLicenseInfo]ライセンス情報書き込み処理で例外発生。例外情報=" + ex.ToString());
                return RETURN_LICENSE_SET_ERROR;
            }
        }

        //メソッド概要：評価版ライセンスキーの取得
        //戻り値：評価版ライセンスキー
        //引数：yyyy........評価版の期限:年
        //     ：mm.........評価版の期限:月
        //     ：dd.........評価版の期限:日
        //     ：os_type....評価版のOS区分
        private static string getEvaluationLicenseKey(string yyyy, string mm, string dd, int os_type)
        {
            // The method fills a 15-byte plain buffer and encrypts it with a fixed seed. Byte 0 is
            // the OS, byte 1 the product kind, and bytes 2 to 5 are 0xFF. Bytes 6 and 7 hold the
            // expiry year split into hundreds and remainder, byte 8 the month and byte 9 the day.
            // Bytes 10 and 11 are 0xFF and bytes 12 to 14 are zero. The method returns null on
            // encryption failure or on any exception.
            NeoInstallMain.debug("[NeoInstallLicense]::[getEvaluationLicenseKey]--getEvaluationLicenseKey");
            NeoInstallMain.debug("[NeoInstallLicense]::[getEvaluationLicenseKey]yyyy=" + yyyy);
            NeoInstallMain.debug("[NeoInstallLicense]::[getEvaluationLicenseKey]mm=" + mm);
            NeoInstallMain.debug("[NeoInstallLicense]::[getEvaluationLicenseKey]dd=" + dd);
            NeoInstallMain.debug("[NeoInstallLicense]::[getEvaluationLicenseKey]os_type=" + os_type.ToString());
            byte[] plain_license = new byte[15];
            string license = null;
            // The seed never changes, so the only inputs that vary between evaluation keys are the
            // OS type and the expiry date.
            string seed = "SEED_PLACEHOLDER";
            try
            {
                //先頭はOSの指定
                if (os_type == 0)
                {
                    // An os_type other than 0 or 1, such as OS_UNSUPPORTED (-1), leaves byte 0 at
                    // its default of zero.
                    plain_license[0] = 67;
                }
                else if (os_type == 1)
                {
                    plain_license[0] = 83;
                }
                //製品区分は評価版で固定
                plain_license[1] = 48;
                //ビット管理の機能を全て不許可にする
                plain_license[2] = 0xFF;
                plain_license[3] = 0xFF;
                plain_license[4] = 0xFF;
                plain_license[5] = 0xFF;
                //テスト期限の年を
                byte[] tmp1;
                int tmp2;
                // If TryParse fails, tmp2 stays 0, so a non-numeric year writes zero into both
                // year bytes without any error. For yyyy '1234', 1234 / 100 = 12 goes into byte 6.
                Int32.TryParse(yyyy, out tmp2);
                tmp2 = tmp2 / 100;
                // GetBytes returns the int's bytes in machine order. On a little-endian machine
                // element 0 is the low byte, and that byte holds the whole value, because the
                // quotient and the remainder of a four-digit year both stay below 256.
                tmp1 = System.BitConverter.GetBytes(tmp2);
                plain_license[6] = tmp1[0];
                // The year is parsed a second time for the remainder: 1234 % 100 = 34 goes into
                // byte 7.
                Int32.TryParse(yyyy, out tmp2);
                tmp2 = tmp2 % 100;
                tmp1 = System.BitConverter.GetBytes(tmp2);
                plain_license[7] = tmp1[0];

                byte tmp3;
                // Month and day parse straight to a byte, so a zero-padded '05' becomes 5. Text
                // that cannot be parsed, or a value over 255, becomes 0.
                byte.TryParse(mm, out tmp3);
                plain_license[8] = tmp3;
                byte tmp4;
                byte.TryParse(dd, out tmp4);
                plain_license[9] = tmp4;
                //バッファの残りを埋める
                plain_license[10] = 0xFF;
                plain_license[11] = 0xFF;
                plain_license[12] = 0x00;
                plain_license[13] = 0x00;
                plain_license[14] = 0x00;

                //評価版ライセンスキーを取得 取得に成功したら
                Privano.Neo.Encrypt my_encrypt = new Privano.Neo.Encrypt();
                // EncryptString reports success through its return value and hands back the key
                // through the out parameter; when it returns false, the caller gets null.
                if (!my_encrypt.EncryptString(plain_license, seed, out license))
                {
                    NeoInstallMain.debug("[NeoInstallLicense]::[getEvaluationLicenseKey]暗号化失敗");
                    return null;
                }
                NeoInstallMain.debug("[NeoInstallLicense]::[getEvaluationLicenseKey]暗号化成功");
                return license;
            }
            catch (Exception ex)
            {
                NeoInstallMain.debug("[NeoInstallLicense]::[getEvaluationLicenseKey]暗号化処理にて例外発生。例外情報=" + ex.ToString());
                return null;
            }
        }

        //メソッド概要：ライセンス情報のセット
        //戻り値：なし
        //引数：isMaintenance.....メンテナンスフラグ（true=メンテナンス、false=新規インストール）
        //	  ：serial............シリアル
        //	  ：licensekey........ライセンスキー
        private static void setLicenses(bool isMaintenance, string serial, string licensekey)
        {
            // Settings are written in this order: SerialNo and LicenseKey first, then InstallDate
            // for new installs only, then LicenseRenewalDate. All dates come from the local clock.
            NeoInstallMain.debug("[NeoInstallLicense]::[setLicenses]--setLicenses");
            // ---------- レジストリに書き込む情報を決定
            DateTime current_date;
            int current_yyyy = 0;
            int current_mm = 0;
            int current_dd = 0;
            string yyyy = null;
            string mm = null;
            string dd = null;
            DateTime term_date;
            int term_yyyy = 0;
            int term_mm = 0;
            int term_dd = 0;
            string tyyyy = null;
            string tmm = null;
            string tdd = null;
            int os_type = 0;
            try
            {

                // 現在日時の取得
                current_date = System.DateTime.Now;
                current_yyyy = current_date.Year;
                current_mm = current_date.Month;
                current_dd = current_date.Day;
                yyyy = current_yyyy.ToString();
                mm = current_mm.ToString();
                // Month and day are zero-padded to two digits, so month 3 becomes '03' and
                // installDate takes the yyyy/mm/dd form.
                if (mm.Length == 1) { mm = "0" + mm; }
                dd = current_dd.ToString();
                if (dd.Length == 1) { dd = "0" + dd; }
                // The evaluation expiry is today plus LIMITED_DAYS_PLUS (30) days. AddDays rolls
                // over months and years, so day 15 of a 31-day month becomes day 14 of the next
                // month. These t-prefixed strings are used only to build an evaluation key.
                term_date = current_date.AddDays(LIMITED_DAYS_PLUS);
                term_yyyy = term_date.Year;
                term_mm = term_date.Month;
                term_dd = term_date.Day;
                tyyyy = term_yyyy.ToString();
                tmm = term_mm.ToString();
                if (tmm.Length == 1) { tmm = "0" + tmm; }
                tdd = term_dd.ToString();
                if (tdd.Length == 1) { tdd = "0" + tdd; }

                //レジストリに書き込む情報を決定
                string installDate = null;
                string renewalDate = null;
                installDate = yyyy + "/" + mm + "/" + dd;
                // renewalDate is always today, the same as installDate, on new installs and on
                // maintenance alike.
                renewalDate = installDate;
                NeoInstallMain.debug("[NeoInstallLicense]::[setLicenses]serial=" + serial);
                NeoInstallMain.debug("[NeoInstallLicense]::[setLicenses]licensekey=" + (string.IsNullOrEmpty(licensekey) ? licensekey : "****"));
                NeoInstallMain.debug("[NeoInstallLicense]::[setLicenses]installDate=" + installDate);
                NeoInstallMain.debug("[NeoInstallLicense]::[setLicenses]renewalDate=" + renewalDate);

                // プラットフォームの取得
                string os_type_str = null;
                // The platform is read again here. SERVER is tested before UNSUPPORTED, the
                // reverse order of CheckSerialAndLicensekey, so text containing both maps to
                // server for the evaluation key's OS byte.
                os_type_str = NeoInstallCommon.GetPlatform().ToUpper();
                NeoInstallMain.debug("[NeoInstallLicense]::[CheckSerialAndLicensekey]os_type_str=" + os_type_str);
                if (os_type_str.Contains("SERVER"))
                {
                    os_type = OS_SERVER;
                }
                else if (os_type_str.Contains("UNSUPPORTED"))
                {
                    os_type = OS_UNSUPPORTED;
                }
                else
                {
                    os_type = OS_CLIENT;
                }

                //製品版／評価版かのチェック
                if (serial != null && serial.Length == 0 && licensekey != null && licensekey.Length == 0) {
                    NeoInstallMain.debug("[NeoInstallLicense]::[setLicenses]評価版用のserial/licensekeyセット serial=" + serial + " licensekey=" + licensekey);
                    // On an evaluation maintenance run this method writes neither SerialNo nor
                    // LicenseKey, so their existing values are left untouched. Only
                    // LicenseRenewalDate is written further down.
                    if (!isMaintenance) {
                        //新規インストールなら
                        NeoInstallMain.debug("[NeoInstallLicense]::[setLicenses]新規インストール");
                        //評価版用のserial/licensekeyセット
                        NeoInstallSystem.WriteSystemSettings("SerialNo", "");
                        //評価版ライセンスキーをセット
                        NeoInstallSystem.WriteSystemSettings("LicenseKey", getEvaluationLicenseKey(tyyyy, tmm, tdd, os_type));
                    }

                }
                else {
                    //製品版用のserial/licensekeyセット
                    try
                    {
                        NeoInstallMain.debug("[NeoInstallLicense]::[setLicenses]製品版用のserial/licensekeyセット serial=" + serial + " licensekey=" + (string.IsNullOrEmpty(licensekey) ? licensekey : "****"));
                        // If either product write throws, both settings are rewritten as an
                        // evaluation install with a generated key, even during maintenance, and
                        // the exception is not passed on.
                        NeoInstallSystem.WriteSystemSettings("SerialNo", serial);
                        NeoInstallSystem.WriteSystemSettings("LicenseKey", licensekey);
                    }
                    catch (Exception ex)
                    {
                        NeoInstallMain.debug("[NeoInstallLicense]::[setLicenses]製品版のserial/licensekeyセット処理にて例外発生。とりあえず評価版としてセtるとする。例外情報=" + ex.ToString());
                        //評価版用のserial/licensekeyセット
                        NeoInstallSystem.WriteSystemSettings("SerialNo", "");
                        //評価版ライセンスキーをセット
                        NeoInstallSystem.WriteSystemSettings("LicenseKey", getEvaluationLicenseKey(tyyyy, tmm, tdd, os_type));
                    }
                }
                //初回インストール日
                if (!isMaintenance) {
                    //新規インストールなら登録
                    NeoInstallMain.debug("[NeoInstallLicense]::[setLicenses]新規のためインストール日時セット installDate=" + installDate);
                    // InstallDate is written only on a new install, so a maintenance run leaves
                    // the stored install date unchanged.
                    NeoInstallSystem.WriteSystemSettings("InstallDate", installDate);
                }

                //レジストリ_LicenseRenewalDateに書き込み
                NeoInstallMain.debug("[NeoInstallLicense]::[setLicenses]更新日時セット renewalDate=" + renewalDate);
                NeoInstallSystem.WriteSystemSettings("LicenseRenewalDate", renewalDate);
            }
            catch (Exception ex)
            {
                // Any other failure in this method blanks all four settings with empty strings. An
                // exception raised by these writes leaves the method and is caught by
                // WriteLicenseInfo's outer handler.
                NeoInstallMain.debug("[NeoInstallLicense]::[setLicenses]ライセンス情報セット処理にて例外発生。書き込む情報はすべてNULL。例外情報=" + ex.ToString());
                NeoInstallSystem.WriteSystemSettings("SerialNo", "");
                NeoInstallSystem.WriteSystemSettings("LicenseKey", "");
                NeoInstallSystem.WriteSystemSettings("InstallDate", "");
                NeoInstallSystem.WriteSystemSettings("LicenseRenewalDate", "");
            }
        }
        //メソッド概要：内部変数専用Set／Getメソッド群
        private static void setLicenseSerial(string str)
        {
            // These private accessors only read and write the static fields. setLicenses writes
            // directly to the system settings and does not use them.
            license_serial = str;
        }
        private static void setLicenseLicensekey(string str)
        {
            license_licensekey = str;
        }
        private static void setLicenseInstallDate(string str)
        {
            license_installdate = str;
        }
        private static void setLicenseRenewalDate(string str)
        {
            license_renewaldate = str;
        }
        private static string getLicenseSerial()
        {
            return license_serial;
        }
        private static string getLicenseLicensekey()
        {
            return license_licensekey;
        }
        private static string getLicenseInstallDate()
        {
            return license_installdate;
        }
        private static string getLicenseRenewalDate()
        {
            return license_renewaldate;
        }
        //メソッド概要：ライセンスチェック // 機能のライセンスチェック
        //戻り値：RETURN_LICENSE_CHECK_OK	ライセンスあり
        //      ：RETURN_LICENSE_CHECK_INVALID	ライセンスなし
        //引数：function...機能（JXC:自動倉庫インタフェース　ZGN:在庫管理システムインタフェース　ANY:すべて許可）
        //      ：serial....シリアル（機能ON／OFFを調べるために必要）
        //	    ：licensekey....ライセンスキー
        public static int CheckFunctionLicense(string function, string serial, string licensekey)
        {
            // The function name is mapped to a mask for byte 10 of the decrypted key; the mask for
            // byte 11 stays 0x00 for every function.
            NeoInstallMain.debug("[NeoInstallLicense]::[CheckFunctionLicense]--CheckFunctionLicense");
            byte[] requireBits = new byte[2];

            //管理ビットのビット値を準備
            requireBits[0] = 0x00;
            requireBits[1] = 0x00;
            try {
                //パラメータの種類判定
                NeoInstallMain.debug("[NeoInstallLicense]::[CheckFunctionLicense]パラメータチェック");
                // Only the three exact names are accepted and any other name returns INVALID. A
                // null function throws NullReferenceException here, which is logged and rethrown.
                if ((function.CompareTo("JXC")) == 0) {
                    requireBits[0] = 0x40;
                } else if ((function.CompareTo("ZGN")) == 0) {
                    requireBits[0] = 0x10;
                } else if ((function.CompareTo("ANY")) == 0) {
                    requireBits[0] = 0x01;
                } 
                else {
                    NeoInstallMain.debug("[NeoInstallLicense]::[CheckFunctionLicense]パラメータエラー");
                    //失敗
                    return RETURN_LICENSE_CHECK_INVALID;
                }
                byte[] plain;
                //ライセンスキーを復号化
                Privano.Neo.Encrypt my_encrypt = new Privano.Neo.Encrypt();

                // The key is decrypted with the serial as the second input. If decryption fails,
                // the function counts as unlicensed.
                if (!my_encrypt.DecryptString(licensekey, serial, out plain))
                {
                    NeoInstallMain.debug("[NeoInstallLicense]::[CheckFunctionLicense]復号化エラー終了");
                    //失敗
                    return RETURN_LICENSE_CHECK_INVALID;
                }
                // Bytes 10 and 11 of the decrypted buffer hold the permission bits, the same
                // positions that getEvaluationLicenseKey fills with 0xFF. A buffer shorter than 12
                // bytes throws IndexOutOfRangeException, which is rethrown.
                byte[] okBits = new byte[2];
                okBits[0] = plain[10];
                okBits[1] = plain[11];

                // Because requireBits[1] is always 0x00, the second test is always true and byte
                // 10 alone decides the result. For example, JXC needs 0x40: a byte 10 of 0x50
                // gives 0x50 & 0x40 = 0x40, so the license is granted, while a byte 10 of 0x10
                // gives 0 and returns INVALID.
                if (((okBits[0] & requireBits[0]) == 0x00) && ((okBits[1] & requireBits[1]) == 0x00))
                {
                    NeoInstallMain.debug("[NeoInstallLicense]::[CheckFunctionLicense]ライセンスなし終了");
                    //失敗
                    return RETURN_LICENSE_CHECK_INVALID;
                }
                NeoInstallMain.debug("[NeoInstallLicense]::[CheckFunctionLicense]ライセンスあり終了");
                //チェックしたビットに許可があれば成功
                return RETURN_LICENSE_CHECK_OK;
            }
            catch (Exception ex)
            {
                NeoInstallMain.debug("[NeoInstallLicense]::[CheckFunctionLicense]ライセンスチェックにて例外発生。例外情報=" + ex.ToString());
                // Exceptions are rethrown rather than mapped to a return code, so callers must
                // catch them.
                throw ex;
            }
        }
    }
}
