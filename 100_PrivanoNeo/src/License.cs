/*
 * Decides whether the product and each of its functions may run. It reads the stored serial number
 * and encrypted license key through Encrypt, decrypts the key into a byte array and reads fixed
 * positions in it: byte 0 the client/server form, byte 1 the contract type, bytes 6–9 the limit
 * date and byte 10 the function bits. GetLicenseInformation is the central check and chains
 * GetOptionInfo, the OS name from Utility.GetPlatform and GetControlInfo; IsActivateFunctionCheck
 * turns its code into a message. Texts come from the shared Common instance by setting its
 * MessageID right before each fetch, and failures are logged through PutOperation.
 */
using System;
using System.Collections;
using System.Linq;
using System.IO;
using System.Management;
using Microsoft.Win32;
using System.Windows.Forms;
using System.Reflection;
using System.Net.NetworkInformation;
using Privano.Common;
using Privano.Neo;
using Privano.Neo.LicenseUtility;


namespace Privano.Neo
{
	/// <summary>
	/// ライセンス情報クラス
	/// </summary>
    public class License
	{
		/// <summary>
		/// The numeric values only select a switch case; the license bit tested for each is chosen
		/// separately in every switch (Base 0x80, JXC 0x40, EMS 0x20, ZGN 0x10, ANY 0x01 of byte
		/// 10), so a new mode needs a case in each switch that tests it. The aliases share values
		/// with these five and so take the same cases.
		/// </summary>
		public enum FunctionMode
		{
			Base            = 0x01,                 // ベース機能
			JXC             = 0x02,                 // 受払作成機能
			EMS             = 0x03,                 // 機器管理機能
			ZGN             = 0x04,                 // ゼネコンメニュー表示機能
            ANY             = 0x08,                 // 職種に関係なく機能させる
            // 他の部が使う名前（同じ機能を指す）
            JxClient = JXC, AfpCommInfo = JXC, Advanced = Base, Flow = Base, AFP = Base, Setting = Base,
            TemplateCreate = Base, Zengin = ZGN, ZenginClient = ZGN
		}
		/// <summary>
		/// Result of GetControlInfo: Control for a non-perpetual key not past its limit, NoLimit
		/// for a perpetual key with no limit or a limit exactly 30 days after installation,
		/// TermOver for a past limit or any other perpetual limit. NA is only the starting value
		/// and remains only when GetControlInfo returns false.
		/// </summary>
		public enum FunctionControl
		{
			Control = 0,
			NoLimit = 1,
			TermOver = 2,
			NA = -1
		}
		// 089（常駐）が使う名前：機能別チェックの機能と、GetLicenseInformation の戻り値（LicenseCode）の読み方
		public enum FunctionType { NeoSchedule = FunctionMode.Base }
		/// <summary>
		/// Names for the LicenseCode values returned by GetLicenseInformation, so a caller can cast
		/// the int result; each pair splits by contract type the same way the final switch there
		/// does.
		/// </summary>
		public enum LicenseStatus
		{
			NORMAL = LicenseCode.Success, TERMINAL = LicenseCode.WarningNormal,       // 稼働可（恒久／期間契約）
			EXPIRED = LicenseCode.Over, NOT_EXPIRED = LicenseCode.NomalError,         // 期限切れ（恒久／期間契約）
			DIFFERENT_MACHINE = LicenseCode.MissMatch,                                // 稼働OSの不適合
			TERMINATED = LicenseCode.LicenseError,                                    // 機能のライセンスなし
			NONE_REGIST = LicenseCode.InvalidLicenseKeyForPrivanoSrv                  // 有効なキーの登録なし
		}

		//---------------------------------------------------------
		// Court  string   提供形態   Serial[1]  "C" or "S"
		// CType  FORMAT   商品形態   Serial[2]  "0" 恒久契約      "1" 有償保守契約年更新
		// License  FORMAT 商品種別   Serial[2]  "0" Consauto      "1" PRIVANO Consauto
		// Edition  FORMAT エディション Info[10],[11] "0"
        // Install: 0xF   制限契約形態   Info[6-9]- [6]年,[7]年,[8]月,[9]月
        // Function:0x1  機能（ベース）   Info[10]
        // Service: 0x0F 機能（サービス)  Info[11]
		//---------------------------------------------------------

		private string _SerialNo;
		public string SerialNo
		{
			get { return _SerialNo; }
			set { _SerialNo = value; }
		}

		private string _LicenseKey;
		public string LicenseKey
		{
			get { return _LicenseKey; }
			set { _LicenseKey = value; }
		}

		private string _InstallDate;
		public string InstallDate
		{
			get { return _InstallDate; }
			set { _InstallDate = value; }
		}

		private string _LicenseRenewalDate;
		public string LicenseRenewalDate
		{
			get { return _LicenseRenewalDate; }
			set { _LicenseRenewalDate = value; }
		}

		/// <summary>
		/// Raw limit string from SetLicenseProperty, including "255255/255/255" for a key with no
		/// limit.
		/// </summary>
		private string _LimitDate;
		public string LimitDate
		{
			get { return _LimitDate; }
			set { _LimitDate = value; }
		}

		/// <summary>
		/// Set by SetLicenseProperty to "C", "S" or empty, from byte 0 of the decrypted key.
		/// </summary>
		private string _CSMode;
		public string CSMode
		{
			get { return _CSMode; }
			set { _CSMode = value; }
		}

		/// <summary>
		/// Set by SetLicenseProperty from byte 1: ASCII '0' gives 0, '1' gives 1, any other byte
		/// gives -1.
		/// </summary>
		private int _ProductMode;
		public int ProductMode
		{
			get { return _ProductMode; }
			set { _ProductMode = value; }
		}

		/// <summary>
		/// Display names of the licensed functions, rebuilt by SetLicenseProperty in bit order
		/// 0x80, 0x40, 0x20, 0x10, 0x01; it keeps its old contents when that call stops before the
		/// rebuild.
		/// </summary>
		public ArrayList OptionList = new ArrayList();

		/// <summary>
		/// Static, so every License instance shares one Common and its current MessageID; each
		/// constructor reassigns it, and each lookup must set MessageID immediately before fetching
		/// the text.
		/// </summary>
		private static Common util;

		/// <summary>
		/// One entry object per instance; PutOperation and GetLicenseTypeName overwrite its ID and
		/// status before each append, so all entries from this instance carry the same RelationID.
		/// </summary>
		private Logging _neoLog;

        /// <summary>
        /// ライセンスクラスコンストラクタ
        /// </summary>
        public License()
		{
			try
			{
				util = Common.GetInstance();
				this._neoLog = new Logging();
				this._neoLog.ProtcolOrFunction = "N/A Protocol";
				this._neoLog.UserName = "N/A User";
				// RelationID joins creation time, user and protocol so log lines written by this
				// instance can be grouped.
				this._neoLog.RelationID = string.Format("{0:yyyy/MM/dd HH:mm:ss.fff}-{1}-{2}",
																	DateTime.Now,
																	this._neoLog.UserName,
																	this._neoLog.ProtcolOrFunction);
			}
			catch (Exception ex)
			{
				PutOperation(Logging.OperationStatusType.Failed, "10201901", new string[] { ex.Message });
			}
		}

		/// <summary>
		/// 機能が実行可能かの判定
		/// </summary>
		/// <param name="licenseKey">ライセンスキー</param>
		/// <param name="OptionMode">機能種類</param>
		/// <param name="runnable">実行可能か</param>
		/// <returns>判定結果</returns>
		public bool IsRunnableOption(byte[] licenseKey, FunctionMode OptionMode, out bool runnable)
		{
			Logging.DebugBegan();
			bool ret = false;
			runnable = false;

			try
			{
				// The return value only says the check ran without an exception; the answer is in
				// runnable. A key shorter than 11 bytes throws, is logged and gives false; a mode
				// outside the five cases leaves runnable false but still returns true.
				switch (OptionMode)
				{
					case FunctionMode.Base:
						if ((licenseKey[10] & 0x80) != 0)
							runnable = true;
						break;
					case FunctionMode.JXC:
						if ((licenseKey[10] & 0x40) != 0)
							runnable = true;
						break;
					case FunctionMode.EMS:
						if ((licenseKey[10] & 0x20) != 0)
							runnable = true;
						break;
					case FunctionMode.ZGN:
						if ((licenseKey[10] & 0x10) != 0)
							runnable = true;
						break;
                    case FunctionMode.ANY:
                        if ((licenseKey[10] & 0x01) != 0)
                            runnable = true;
                        break;
				}

				ret = true;
			}
			catch (Exception ex)
			{
				PutOperation(Logging.OperationStatusType.Failed, "10201901", new string[] { ex.Message });
			}

			return ret;
		}

		/// <summary>
		/// 制限日付データの取得
		/// </summary>
		/// <param name="licenseKey">ライセンスキー</param>
		/// <param name="limitDate">制限日付</param>
		/// <returns>処理結果</returns>
		public bool GetLimitDate(byte[] licenseKey, out int limitDate)
		{
			Logging.DebugBegan();
			bool ret = false;
			limitDate = 0;

			return ret;
		}

		/// <summary>
		/// オプション機能データ取得
		/// </summary>
		/// <param name="licenseKey">ライセンスキー</param>
		/// <param name="OptionMode">機能種類</param>
		/// <returns>処理結果</returns>
		public bool GetOptionInfo(byte[] licenseKey, out byte[] OptionMode)
		{
			Logging.DebugBegan();
			bool ret = false;
			// The array is allocated before the try, so the out value is never null even when a
			// short key makes the copy throw and false is returned.
			OptionMode = new byte[2];

			try
			{
				OptionMode[0] = licenseKey[10];
				OptionMode[1] = licenseKey[11];
				ret = true;
			}
			catch (Exception ex)
			{
				PutOperation(Logging.OperationStatusType.Failed, "10201901", new string[] { ex.Message });
			}

			return ret;
		}

		/// <summary>
		/// 旧バージョンのファイルを使用していないかの判定
		/// </summary>
		/// <param name="FilePath">旧バージョンのファイルパス</param>
		/// <returns>判定結果</returns>
		public bool CanUseSettingFile(string FilePath)
		{
			bool ret = false;

			Logging.DebugBegan();

			try
			{
				// Settings are read from the folder of the executing assembly, as in every method
				// here that passes a path to ReadSettingInformation.
				string dataPath = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location);
				Encrypt encryptObj = new Encrypt();
				if (!encryptObj.ReadSettingInformation(dataPath))
				{
					PutOperation(Logging.OperationStatusType.Failed, "10201906", new string[] { "" });
					return (ret);
				}

				byte[] tmpLicenseKey;
				if (!encryptObj.DecryptString(encryptObj.LicenseKey, encryptObj.SerialNo, out tmpLicenseKey))
				{
					PutOperation(Logging.OperationStatusType.Failed, "10201900", new string[] { "" });
					return (ret);
				}

				// Only perpetual keys (byte 1 is ASCII '0') are time-checked: the file passes when
				// last written at or after the install date, so a file older than the installation
				// is rejected. Every other contract type returns true.
				if (tmpLicenseKey[1] == 0x30)
				{
					DateTime instalkDate;
					try
					{
						instalkDate = Convert.ToDateTime(encryptObj.InstallDate);
					}
					catch (Exception ex)
					{
						PutOperation(Logging.OperationStatusType.Failed, "10201907", new string[] { ex.Message});
						return (ret);
					}
					FileInfo fileInfo = new FileInfo(FilePath);
					if (fileInfo.LastWriteTime >= instalkDate)
						ret = true;
					else
						ret = false;
				}
				else
					ret = true;
			}
			catch (Exception ex)
			{
				PutOperation(Logging.OperationStatusType.Failed, "10201901", new string[] { ex.Message });
			}
			return ret;
		}

		/// <summary>
		/// 制限方式の取得(制限なし)
		/// </summary>
		/// <param name="licenseKey">ライセンスキー</param>
		/// <param name="FunctionControlMode">制限方式</param>
		/// <returns>処理結果</returns>
		public bool GetControlInfo(string licenseKey, string serialNo, out FunctionControl FunctionControlMode)
		{
			Logging.DebugBegan();
			bool ret = false;
			FunctionControlMode = FunctionControl.NA;
			try
			{
				string wkLimitDate;
				Encrypt encryptObj = new Encrypt();
				byte[] wkLicenseKey;
				if (!encryptObj.DecryptString(licenseKey, serialNo, out wkLicenseKey))
				{
					PutOperation(Logging.OperationStatusType.Failed, "10201900", new string[] { "" });
					return (ret);
				}

				// Builds yyyy/mm/dd from bytes 6–9, each byte formatted with at least two digits,
				// so bytes 7 and 8 as the two year halves give "0708". Four 0xFF bytes format as
				// "255255/255/255", meaning no limit date; any other string that fails to parse
				// ends with false.
				wkLimitDate = wkLicenseKey[6].ToString("00");//yy
				wkLimitDate += wkLicenseKey[7].ToString("00");//yy
				wkLimitDate += "/";
				wkLimitDate += wkLicenseKey[8].ToString("00");//mm
				wkLimitDate += "/";
				wkLimitDate += wkLicenseKey[9].ToString("00");//dd

				DateTime dtLimitDate;
				if (!wkLimitDate.ToString().Equals("255255/255/255"))
				{
					try
					{
						dtLimitDate = Convert.ToDateTime(wkLimitDate);
					}
					catch
					{
						PutOperation(Logging.OperationStatusType.Failed, "10201900", new string[] { "" });
						return (ret);
					}
					// An expired limit wins over contract type: any key dated before today is
					// TermOver before the perpetual branch is reached.
					if (dtLimitDate < DateTime.Today)
					{
						FunctionControlMode = FunctionControl.TermOver;
						ret = true;
						return (ret);
					}
				}
				if (wkLicenseKey[1] == 0x30)//恒久
				{
					if (!wkLimitDate.ToString().Equals("255255/255/255"))
					{
						// The settings are re-read only for the install date; the key decoded
						// above came from the parameters, not from the file.
						string dataPath = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location);
						if (!encryptObj.ReadSettingInformation(dataPath))
						{
							PutOperation(Logging.OperationStatusType.Failed, "10201906", new string[] { "" });
							return (ret);
						}
						DateTime instalkDate;
						try
						{
							instalkDate = Convert.ToDateTime(encryptObj.InstallDate);
						}
						catch (Exception ex)
						{
							PutOperation(Logging.OperationStatusType.Failed, "10201907", new string[] { ex.Message });
							return (ret);
						}
						try
						{
							dtLimitDate = Convert.ToDateTime(wkLimitDate);
						}
						catch
						{
							PutOperation(Logging.OperationStatusType.Failed, "10201907", new string[] { "" });
							return (ret);
						}
						// A perpetual key with a limit date is accepted only when the limit is
						// exactly 30 days after installation: install day D with limit D+30 gives
						// NoLimit, while D+29 or D+31 gives TermOver even though the date has not
						// passed. The comparison is exact DateTime equality, so a time part in
						// InstallDate prevents a match.
						if (instalkDate.AddDays(30) == dtLimitDate)//3年契約＝インストールより１ヶ月間
						{
							FunctionControlMode = FunctionControl.NoLimit;
							ret = true;
						}
						else
						{
							FunctionControlMode = FunctionControl.TermOver;
							ret = true;
						}
					}
					else
					{
						FunctionControlMode = FunctionControl.NoLimit;
						ret = true;
					}
				}
				else//標準(制限あり)
				{
					// Any contract byte other than ASCII '0' lands here once the date check passes
					// or no date is set, so limited and unlimited non-perpetual keys both report
					// Control.
					FunctionControlMode = FunctionControl.Control;
					ret = true;
				}
			}
			catch (Exception ex)
			{
				PutOperation(Logging.OperationStatusType.Failed, "10201901", new string[] { ex.Message });
			}

			return ret;
		}

		/// <summary>
		/// ライセンスに関する情報プロパティの設定
		/// </summary>
		/// <returns>正常取得？</returns>
		public bool SetLicenseProperty()
		{
			bool ret = false;
			Logging.DebugBegan();
			
			try
			{
				string dataPath = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location);
				Encrypt encryptObj = new Encrypt();
				if (!encryptObj.ReadSettingInformation(dataPath))
				{
					PutOperation(Logging.OperationStatusType.Failed, "10201906", new string[] { "" });
					return (ret);
				}
				// These four properties are filled before decryption, so they stay set even when
				// decryption fails and false is returned without a log entry.
				this.SerialNo = encryptObj.SerialNo;
				this.LicenseKey = encryptObj.LicenseKey;
				this.InstallDate = encryptObj.InstallDate;
				this.LicenseRenewalDate = encryptObj.LicenseRenewalDate;

				byte[] tmpLicenseKey;
				
				if (!encryptObj.DecryptString(encryptObj.LicenseKey, encryptObj.SerialNo, out tmpLicenseKey))
				{
					return (ret);
				}

				string wkLimitDate = "";
				wkLimitDate = tmpLicenseKey[6].ToString("00");//yy
				wkLimitDate += tmpLicenseKey[7].ToString("00");//yy
				wkLimitDate += "/";
				wkLimitDate += tmpLicenseKey[8].ToString("00");//mm
				wkLimitDate += "/";
				wkLimitDate += tmpLicenseKey[9].ToString("00");//dd
				this.LimitDate = wkLimitDate;

				switch (tmpLicenseKey[0])
				{
					case 0x43: //"C"
						CSMode = "C";
						break;
					case 0x53: //"S"
						CSMode = "S";
						break;
					default:
						CSMode = "";
						break;
				}

				switch (tmpLicenseKey[1])
				{
					case 0x30://恒久	"0"
						ProductMode = 0;
						break;

					case 0x31://有償保守契約年更新　"1"
						ProductMode = 1;
						break;

					default:
						ProductMode = -1;
						break;
				}
				byte[] OptionMode;
				if (!GetOptionInfo(tmpLicenseKey, out OptionMode))
				{
					return (ret);
				}
				// Each set bit in byte 10 adds the matching function name; IsActivateFunctionCheck
				// uses the same bit-to-message pairing for its texts.
				OptionList.Clear();
				if ((OptionMode[0] & 0x80) != 0)
				{
					util.MessageID = "10201951";
					OptionList.Add(util.GetFixedMessage());
				}
				if ((OptionMode[0] & 0x40) != 0)
				{
					util.MessageID = "10201952";
					OptionList.Add(util.GetFixedMessage());
				}
				if ((OptionMode[0] & 0x20) != 0)
				{
					util.MessageID = "10201953";
					OptionList.Add(util.GetFixedMessage());
				}
				if ((OptionMode[0] & 0x10) != 0)
				{
					util.MessageID = "10201954";
					OptionList.Add(util.GetFixedMessage());
				}
				if ((OptionMode[0] & 0x01) != 0)
				{
					util.MessageID = "10201958";
					OptionList.Add(util.GetFixedMessage());
				}

				ret = true;
			}
			catch (Exception ex)
			{
				PutOperation(Logging.OperationStatusType.Failed, "10201901", new string[] { ex.Message });
			}
			return ret;
		}

		/// <summary>機能（FunctionType）で GetLicenseInformation を呼びます。</summary>
		public int GetLicenseInformation(FunctionType function, out int iLimitDate)
		{
			// NeoSchedule has the value of FunctionMode.Base, so this checks the base function
			// bit.
			return GetLicenseInformation((int)function, out iLimitDate);
		}

		/// <summary>
		/// ライセンスキー内の情報を取得
		/// </summary>
		/// <param name="OptionMode">機能モード</param>
		/// <param name="iLimitDate">制限日</param>
		/// <returns>0:稼動可能、1:オプション機能なし、2:もう稼動出来ない（例:制限日超過）、
		///			 3:障害検知、4:ライセンス不適合、5:稼働ＯＳの不適合、6:例外　</returns>
		public int GetLicenseInformation(int OptionMode, out int iLimitDate)
		{
			Logging.DebugBegan();
			// 6 is the fallback for a failed settings read, a failed option read, a false
			// GetControlInfo or an exception; a failed decryption returns
			// InvalidLicenseKeyForPrivanoSrv instead.
			int ret = 6;
			iLimitDate = 0;
			
			try
			{
				string dataPath = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location);
				Encrypt encryptObj = new Encrypt();
				if (!encryptObj.ReadSettingInformation(dataPath))
				{
					PutOperation(Logging.OperationStatusType.Failed, "10201906", new string[] { "" });
					return (ret);
				}

				byte[] tmpLicenseKey;

				if (!encryptObj.DecryptString(encryptObj.LicenseKey, encryptObj.SerialNo, out tmpLicenseKey))
				{
					return (int)LicenseCode.InvalidLicenseKeyForPrivanoSrv;
				}

				// iLimitDate concatenates bytes 6–9 without separators; four 0xFF bytes become
				// 99999999, a far-future value, and a string that does not parse leaves iLimitDate
				// at 0.
				string wkLimitDate = tmpLicenseKey[6].ToString("00");
				wkLimitDate += tmpLicenseKey[7].ToString("00");
				wkLimitDate += tmpLicenseKey[8].ToString("00");
				wkLimitDate += tmpLicenseKey[9].ToString("00");
				if (wkLimitDate.ToString().Equals("255255255255"))
				{
					wkLimitDate = "99999999";
				}
				int.TryParse(wkLimitDate, out iLimitDate);

				byte[] OptionMode2;

				if (!GetOptionInfo(tmpLicenseKey, out OptionMode2))
				{
					return (ret);
				}


				// Checks run in a fixed order and the first failure is returned: function bit
				// (LicenseError), then OS (MissMatch), then term. Values outside the five modes
				// skip the bit check.
				switch (OptionMode)
				{
					case (int)FunctionMode.Base:
						if ((OptionMode2[0] & 0x80) == 0)
						{
							return (int)LicenseCode.LicenseError;
						}
						break;
					case (int)FunctionMode.JXC:
						if ((OptionMode2[0] & 0x40) == 0)
							return (int)LicenseCode.LicenseError;
						break;
					case (int)FunctionMode.EMS:
						if ((OptionMode2[0] & 0x20) == 0)
							return (int)LicenseCode.LicenseError;
						break;
					case (int)FunctionMode.ZGN:
						if ((OptionMode2[0] & 0x10) == 0)
							return (int)LicenseCode.LicenseError;
						break;
                    case (int)FunctionMode.ANY:
                        if ((OptionMode2[0] & 0x01) == 0)
                            return (int)LicenseCode.LicenseError;
                        break;
				}
                
                //OSチェック
				string myos = LicenseUtility.Utility.GetPlatform().ToUpper();//"WINDOWS XP"
				bool IsServer = false;
				// Server detection is a substring test on the uppercased platform name, so any
				// name containing "Server", including the "Unknown Windows Server" fallback,
				// counts.
				if (myos.Contains("SERVER"))
				{
					IsServer = true;
				}
				// A key whose byte 0 is ASCII 'C' may not run on a server OS; an 'S' key runs on
				// either.
				if (tmpLicenseKey[0] == 0x43 && IsServer)//"S"->"C"
				{
					return (int)LicenseCode.MissMatch;
				}



				//チェック
				FunctionControl FunctionControlMode;
				// GetControlInfo decrypts the same stored strings again and may re-read the
				// settings file.
				if (!GetControlInfo(encryptObj.LicenseKey, encryptObj.SerialNo, out FunctionControlMode))
				{
					return (ret);
				}
				// Control and NoLimit map alike, so the final code depends only on byte 1:
				// perpetual gives Success or Over, other types WarningNormal or NomalError.
				switch (FunctionControlMode)
				{
					case FunctionControl.TermOver:
						if (tmpLicenseKey[1] == 0x30)//恒久
							ret = (int)LicenseCode.Over;
						else
							ret = (int)LicenseCode.NomalError;
						break;
					case FunctionControl.Control:
						if (tmpLicenseKey[1] == 0x30)//恒久
							ret = (int)LicenseCode.Success;
						else
							ret = (int)LicenseCode.WarningNormal;
						break;
					case FunctionControl.NoLimit:
						if (tmpLicenseKey[1] == 0x30)//恒久
							ret = (int)LicenseCode.Success;
						else
							ret = (int)LicenseCode.WarningNormal;
						break;
				}
			}
			catch (Exception ex)
			{
				PutOperation(Logging.OperationStatusType.Failed, "10201901", new string[] { ex.Message });
			}

			return ret;
		}

		/// <summary>
		/// ライセンスキーの妥当性チェック
		/// </summary>
		/// <param name="licenseKey">ライセンスキー</param>
		/// <param name="SerialNo">シリアルNo</param>
		/// <returns>判定結果</returns>
		public bool ValidateLicenseKey(string licenseKey, string SerialNo)
		{
			Encrypt encryptObj = new Encrypt();
			return (encryptObj.ValidateLicenseKey(licenseKey, SerialNo));
		}

		/// <summary>
		/// シリアルNoの妥当性チェック
		/// </summary>
		/// <param name="SerialNo">シリアルNo</param>
		/// <returns>判定結果</returns>
		public bool ValidateSerialNo(string SerialNo)
		{
			Encrypt encryptObj = new Encrypt();
			return (encryptObj.ValidateSerialNo(SerialNo));
		}

		/// <summary>
		/// シリアルNoとOSのチェック
		/// </summary>
		/// <param name="SerialNo">S/Nモードのシリアル番号</param>
		/// <returns>サーバーモード時にS/Nの場合はfalse</returns>
		public bool CheckSerialNoOS(string SerialNo)
		{
			bool ret = false;
			try
			{
				// An empty serial passes without an OS check; a null one throws, is logged and
				// returns false. The client/server letter is read at index 1 of the serial string,
				// while the decrypted key keeps it in byte 0.
				if (SerialNo.Length>0)
				{
					string myos = LicenseUtility.Utility.GetPlatform().ToUpper();//"WINDOWS XP", "SERVER2008" etc.
					bool IsServer = false;
					if (myos.Contains("SERVER"))
					{
						IsServer = true;
					}
					if (SerialNo.Substring(1, 1).Equals("C") && IsServer)//"S"->"C"
					{
						PutOperation(Logging.OperationStatusType.Failed, "10201912", new string[] { "" });
						return (false);
					}
				}
				ret = true;
			}
			catch(Exception ex)
			{
				PutOperation(Logging.OperationStatusType.Failed, "10201901", new string[] { ex.Message });
				ret = false;
			}
			return ret;
		}

        public bool IsExpireLicense()
        {
            // Reports expired (true) whenever the settings, decryption or date parsing fail or
            // anything throws; false only when the key has no limit or its date is today or later.
            // Contract type and the 30-day install rule of GetControlInfo are not considered.
            bool ret = true;
			try
			{
				string dataPath = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location);
				Encrypt encryptObj = new Encrypt();
				if (!encryptObj.ReadSettingInformation(dataPath))
				{
					PutOperation(Logging.OperationStatusType.Failed, "10201906", new string[] { "" });
					return (true);
				}

				byte[] tmpLicenseKey;

				if (!encryptObj.DecryptString(encryptObj.LicenseKey, encryptObj.SerialNo, out tmpLicenseKey))
				{
					PutOperation(Logging.OperationStatusType.Failed, "10201900", new string[] { "" });
					return (true);
				}


				string wkLimitDate = tmpLicenseKey[6].ToString("00");
				wkLimitDate += tmpLicenseKey[7].ToString("00");
				wkLimitDate += "/";
				wkLimitDate += tmpLicenseKey[8].ToString("00");
				wkLimitDate += "/";
				wkLimitDate += tmpLicenseKey[9].ToString("00");
				DateTime dtLimitDate;
				if (!wkLimitDate.ToString().Equals("255255/255/255"))
				{
					try
					{
						dtLimitDate = Convert.ToDateTime(wkLimitDate);
					}
					catch
					{
						PutOperation(Logging.OperationStatusType.Failed, "10201900", new string[] { "" });
						return (true);
					}
					if (dtLimitDate < DateTime.Today)
					{
						return true;
					}
				}
				ret = false;
            }
            catch (Exception ex)
            {
                PutOperation(Logging.OperationStatusType.Failed, "10201901", new string[] { ex.Message });
                ret = true;
            }
            return ret;
        }

        /// <summary>
        /// 機能毎のライセンスが正しいかチェック
        /// </summary>
        /// <param name="argFunctionMode">機能モード</param>
        /// <param name="argErrorMessageID">エラーメッセージID</param>
        /// <param name="argErrorMessage">エラーメッセージ</param>
        /// <returns>正常？</returns>
        public bool IsActivateFunctionCheck(FunctionMode argFunctionMode, out string argErrorMessageID, out string argErrorMessage)
        {
			bool ret = false;
			argErrorMessageID = string.Empty;
			argErrorMessage = string.Empty;
			int iLimitDate;
            // Both success codes pass; both expiry codes share one message, and every code not
            // listed, including 6, takes the default message.
            switch (GetLicenseInformation((int)argFunctionMode, out iLimitDate))
            {
				case (int)LicenseCode.Success:
                case (int)LicenseCode.WarningNormal://続行
                    ret = true;
                    break;
                case (int)LicenseCode.Over:
                case (int)LicenseCode.NomalError:
					argErrorMessageID = "10201911";
					util.MessageID = argErrorMessageID;
					argErrorMessage = GetErrorMessages();
					ret = false;
                    break;
				case (int)LicenseCode.MissMatch:
					argErrorMessageID = "10201917";
					util.MessageID = argErrorMessageID;
					argErrorMessage = GetErrorMessages();
					ret = false;
					break;
                case (int)LicenseCode.LicenseError:
					// For a missing function the function's display name is fetched first and
					// passed as the variable part of the 10201919 text, so MessageID is set twice,
					// in this order.
					string funcMode = String.Empty;
                    switch (argFunctionMode)
                    {
						case FunctionMode.Base:
							util.MessageID = "10201951";
							funcMode = GetErrorMessages();
                            break;
						case FunctionMode.JXC:
							util.MessageID = "10201952";
							funcMode = GetErrorMessages();
                            break;
						case FunctionMode.EMS:
							util.MessageID = "10201953";
							funcMode = GetErrorMessages();
                            break;
						case FunctionMode.ZGN:
							util.MessageID = "10201954";
							funcMode = GetErrorMessages();
							break;
						case FunctionMode.ANY:
							util.MessageID = "10201958";
							funcMode = GetErrorMessages();
							break;
					}
					argErrorMessageID = "10201919";
					util.MessageID = argErrorMessageID;
					argErrorMessage = GetErrorMessages(funcMode);
					ret = false;
                    break;
                // Covers ReadSettingInformation or decryption failures,
                // InvalidLicenseKeyForPrivanoSrv and the exception code 6.
                default:
					argErrorMessageID = "10201914";
					util.MessageID = argErrorMessageID;
					argErrorMessage = GetErrorMessages();
					ret = false;
                    break;
            }
            return ret;
        }

		/// <summary>
        /// 設定ファイルからライセンス情報を読み込む
        /// </summary>
        /// <returns>処理結果</returns>
		public bool ReadSettingInformation()
		{
			// Uses Encrypt's parameterless read, unlike the other methods, which pass the assembly
			// folder; the properties are copied even when the read fails.
			Encrypt encryptObj = new Encrypt();
			bool ret = encryptObj.ReadSettingInformation();

			SerialNo = encryptObj.SerialNo;
			LicenseKey = encryptObj.LicenseKey;
			InstallDate = encryptObj.InstallDate;
			LicenseRenewalDate = encryptObj.LicenseRenewalDate;

			return ret;
		}

		/// <summary>
		/// 設定ファイルへライセンス情報を書き込む
		/// </summary>
		/// <returns>処理結果</returns>
		public bool WriteSettingInformation()
		{

			// Writes whatever the four properties hold; any that were never set are passed as
			// null.
			Encrypt encryptObj = new Encrypt();
			encryptObj.SerialNo = SerialNo;
			encryptObj.LicenseKey = LicenseKey;
			encryptObj.InstallDate = InstallDate;
			encryptObj.LicenseRenewalDate = LicenseRenewalDate;

			return encryptObj.WriteSettingInformation();
		}

		/// <summary>
		/// メッセージ変換
		/// </summary>
		/// <param name="variables">置換文字</param>
		/// <returns>置換後メッセージ</returns>
		private string GetErrorMessages(params string[] variables)
		{
			// Uses whatever MessageID the shared util holds, joining fixed and variable text and
			// turning escaped \r\n sequences stored in the text into real line breaks.
			return string.Format("{0}{1}", util.GetFixedMessage().Replace("\\r\\n", "\r\n"), util.GetVariableMessage(variables).Replace("\\r\\n", "\r\n"));
		}

		/// <summary>
        /// ログ出力
        /// </summary>
        /// <param name="state">ログ出力内容</param>
        /// <param name="logId">ログ出力内容</param>
		/// <param name="messages">ログ出力内容</param>
		protected void PutOperation(Logging.OperationStatusType state, string logId, params string[] messages)
		{
			Logging.DebugBegan();
			// Exceptions from the append are swallowed, so logging cannot break a license check.
			this._neoLog.OperationDatetime = DateTime.Now;
			this._neoLog.OperationID = logId;
			this._neoLog.OperationStatus = state;

			try
			{
				this._neoLog.OperationAppend(messages);
			}
			catch{}
		}

        /// <summary>
        /// ライセンスメッセージ内容取得
        /// </summary>
        /// <param name="licenseBasic">ベース機能用ライセンス結果</param>
        /// <param name="licenseJX">受払作成機能用ライセンス結果</param>
        /// <param name="licenseAny">誰でも機能モード用ライセンス結果</param>
        /// <param name="messageCaption">メッセージキャプション</param>
		public string GetLicenseTypeName(int licenseBasic, int licenseJX, int licenseAny, string messageCaption, bool isLoad)
		{
			Logging.DebugBegan();

			string licenseTypeName = string.Empty;
			try
			{
                //ライセンスキー取得
                if (licenseBasic != 0 || licenseJX != 0 || licenseAny != 0)
                {
                    // Branch order decides the text: Over in any argument beats all three Success,
                    // which beats NomalError in any argument; MissMatch and
                    // InvalidLicenseKeyForPrivanoSrv are checked only in licenseBasic. All three
                    // zero, or a mix matching no branch, returns an empty string.
                    if (licenseBasic == (int)LicenseCode.Over || licenseJX == (int)LicenseCode.Over || licenseAny == (int)LicenseCode.Over)
					{
						//ライセンス切れ:契約更新
						util.MessageID = "10000024";
						licenseTypeName += util.GetFixedMessage();
					}
                    else if (licenseBasic == (int)LicenseCode.Success &&
                        licenseJX == (int)LicenseCode.Success &&
                        licenseAny == (int)LicenseCode.Success)
                    {
						//恒久
						util.MessageID = "10000023";
						licenseTypeName += util.GetFixedMessage();
					}
					else if (licenseBasic == (int)LicenseCode.NomalError || licenseJX == (int)LicenseCode.NomalError || licenseAny == (int)LicenseCode.NomalError)
					{
						//ライセンス切れ:契約更新
						util.MessageID = "10000024";
                        licenseTypeName += util.GetFixedMessage();
					}
					else if (licenseBasic == (int)LicenseCode.MissMatch)
					{
						//ライセンス不適合
						if (isLoad)
						{
							util.MessageID = "10201917";//ライセンスキーとシリアルNoの組み合わせが不適正です。";
							Common.ShowMessageError(util.GetFixedMessage() + Environment.NewLine + Environment.NewLine + util.GetGuidance(), messageCaption);
							this._neoLog.OperationID = "10201917";//"ライセンスキーとシリアルNoの組み合わせが不適正です。（制限日付等の不整合）";
							this._neoLog.OperationStatus = Logging.OperationStatusType.Failed;
							this._neoLog.OperationAppend(new string[] { });
						}
						util.MessageID = "10000028";
						licenseTypeName += util.GetFixedMessage();
					}
					else if (licenseBasic == (int)LicenseCode.InvalidLicenseKeyForPrivanoSrv)
					{
						//不正なライセンスキー
						util.MessageID = "10000028";
						licenseTypeName += util.GetFixedMessage();

						// Here isLoad controls only the log entry; no dialog is shown.
						if (isLoad)
						{
							this._neoLog.OperationID = "10201900";//"BASE製品用ではありません。";
							this._neoLog.OperationStatus = Logging.OperationStatusType.Failed;
							this._neoLog.OperationAppend(new string[] { string.Empty });
						}
					}
				}
			}
			catch(Exception ex)
			{
				Logging.DebugException(ex);
			}
			return licenseTypeName;
		}

	}
}
