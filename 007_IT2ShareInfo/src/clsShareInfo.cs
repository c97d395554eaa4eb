/*
 * Holds one session's shared settings as public fields, with defaults for most of them set in the
 * constructor, and manages a process history log kept in a database file. setHistoryDBOpen opens
 * the history database found under DIR_MDB. It then builds a history registrar bound to that
 * database, gives it the chain and user names, and turns on the register mode. setProcHistory
 * writes through that registrar and setHistoryDBClose tears it down, so open must come first.
 * CHAIN_CODE, CHAIN_NAME, USER_CODE, USER_NAME and DIR_MDB must be filled in before opening.
 * getUserFuncFlag reads per-user on/off switches from USER_FUNCTIONAL.
 */
using System;
using System.Collections;
using System.IO;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace IT2ShareInfo
{
	public class clsShareInfo
	{
		// CHAIN_MODE の値(22001: CYDEVIK)
		public enum DB_CHAIN_MODE
		{
			TYPE_RUN = 22001
		}

		// setProcHistory のレベル(9: 処理エラー)
		public enum HistoryStatus
		{
			ProcessError = 9
		}

		/// <summary>
		/// Only some fields get values here. The rest keep language defaults: strings, arrays and
		/// hash tables stay null, the LICENSE_* flags are false, and the MAX_* limits are 0.
		/// DETAIL_MAX_COUNT starts at 0, while the separate DEFAULT_DETAIL_MAX_COUNT holds 6.
		/// </summary>
		public clsShareInfo()
		{
			this.SYSCONF_FILE = "SYSCONF.xml";
			this.USER_MASTER_DB_ENGINE_NAME = "MASTER";
			this.USER_MASTER_USER_LIST_SQL_ID = "MENU_USER_LIST";
			this.DETAIL_MAX_COUNT = 0;
			this.DEFAULT_DETAIL_MAX_COUNT = 6;
			this.CLAIM_CUTOFFTYPE = 0;
			this.CLAIM_TRN_TYPE = 0;
			this.CLAIM_TRN_METHOD = 0;
			this.CHAIN_SHIPTYPE_SHIPMENT = 0;
			this.CHAIN_SHIPTYPE_NONPACKING = 1;
			this.CHAIN_SHIPTYPE_PACKING = 1;
			this.CHAIN_SHIPTYPE_DEFAULT = 0;
			this.USER_SHIPTYPE = 9;
			this.CHAIN_SHIP_CONDITION_DEFAULT = 9;
			this.USER_SHIP_CONDITION = 9;
			this.CREDITSALE_FLG = false;
			this.CREDITSALE_MODE = 0;
			this.CHAIN_CAL_ORIGNL_PRICE = 0;
			this.CHAIN_CAL_ORIGNL_PRICE_TEL = 0;
			this.CHAIN_CAL_SELL_PRICE = 0;
			this.CHAIN_CAL_SELL_PRICE_TEL = 0;
			this.PICK_X_ITEM_CODE = 0;
			this.CHAIN_MODE = 0;
			this.FORCED_END_FLG = false;
			this.JXCLIENT_APP = 0;
			this.c_GN_TEST_FLG_FILE = "GN_TEST_FLG.xml";
			this.CHAIN_DECIMAL_TAX_CALC = 0;
			this.CHAIN_DECIMAL_TAX_CALC_TEL = 0;
			this.CHAIN_DECIMAL_TAXSUM_CALC = 0;
			this.CHAIN_DECIMAL_TAXSUM_CALC_TEL = 0;
			// Each *_TEL setting is a separate field with the same default as its base field.
			// Changing one of the pair leaves the other as it was.
			this.CHAIN_TAX_RATE = 5;
			this.CHAIN_TAX_RATE_TEL = 5;
			this.CHAIN_DECIMAL_TAX_CALC_IP = 0;
			this.CHAIN_DECIMAL_TAX_CALC_IP_TEL = 0;
			this.SYSTEM_OEM_FLG = 0;
			this.CHAIN_OVER_ORDER = 0;
			this.CHAIN_OVER_ORDER_TEL = 0;
			this.CHAIN_OVER_ORDER_NO_MEASURE = 0;
			this.CHAIN_OVER_ORDER_NO_MEASURE_TEL = 0;
			this.CHAIN_BMS_SYSTEM = 5;
			this.CHAIN_CAL_QUANT = 0;
			this.CHAIN_CAL_QUANT_TEL = 0;
			this.CHAIN_USER_CD_MODE = 0;
			this.CHAIN_CAL_WEIGHT = 0;
			this.CHAIN_CAL_WEIGHT_TEL = 0;
			this.CHAIN_CAL_QUANT_TOTAL = 0;
			this.CHAIN_CAL_QUANT_TOTAL_TEL = 0;
			this.CHAIN_TRADENO_NEW_OR_BASE = 0;
			this.CHAIN_TRADENO_NEW_OR_BASE_RTN = 0;
			this.CHAIN_CLAIM_EDI_TYPE = 0;
			this.CHAIN_PICKING_USED = 0;
			this.CHAIN_PICKING_USED_REC = 0;
			this.CHAIN_SEND_TYPE_SHIPMENT = 0;
			this.CHAIN_SEND_TYPE_PACKING = 0;
			this.CHAIN_EXECAL_INVOICE_TAX = 0;
			// These are column names given as strings, so other code can read the matching values
			// by name.
			this.DBCOLUMN_CLAIM_PRICE = "IS_CLAIM_PRICE";
			this.DBCOLUMN_TOTAL_TAX = "IS_TOTAL_TAX";
			this.DBCOLUMN_TAXTYPE_CD = "IS_TAXTYPE_CD";
			this.DBCOLUMN_TAX_RATE = "IS_TAX_RATE";
			this.CHAIN_SHIPSEND_USED = 0;
			this.USER_SHIPSEND_USED = 9;
			this.CHAIN_PACKING_LICENSE = false;
		}

		/// <summary>
		/// True only from a successful setHistoryDBOpen until the next setHistoryDBClose.
		/// </summary>
		public bool HISTORY_REGISTER_MODE
		{
			get
			{
				return this.historyRegMode;
			}
		}

		/// <summary>
		/// intLevel goes to the registrar unchanged. HistoryStatus.ProcessError (9) is the one
		/// named level. If setHistoryDBOpen was never run, or the log has been closed,
		/// HISTORY_OBJECT is null and the call throws NullReferenceException. That exception is
		/// rethrown to the caller like every other error here.
		/// </summary>
		public void setProcHistory(string strTitle, string strContents, int intLevel = 0)
		{
			try
			{
				IT2History.clsRegistHistory clsRegistHistory = (IT2History.clsRegistHistory)this.HISTORY_OBJECT;
				clsRegistHistory.registProcHistoryNotDBE(strTitle, strContents, intLevel);
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				Exception ex2 = ex;
				throw ex2;
			}
		}

		public bool setHistoryDBOpen()
		{
			bool result;
			TelteVik.clsdbctl clsdbctl = new TelteVik.clsdbctl();
			try
			{
				// The file name is written out here, so changing HISTORY_DB_NAME does not change
				// the path. A null DIR_MDB makes Path.Combine throw ArgumentNullException, which
				// the catch passes on.
				clsdbctl = new TelteVik.clsdbctl(Path.Combine(this.DIR_MDB, "IT2history.mdb"));
				clsdbctl.DBOpen();
				// The controller is stored before the registrar is built. If a later step throws,
				// HISTORY_DBCTL_OBJECT still holds the open database, so setHistoryDBClose can
				// close it. HISTORY_OBJECT and historyRegMode keep their earlier values.
				this.HISTORY_DBCTL_OBJECT = clsdbctl;
				IT2History.clsRegistHistory clsRegistHistory;
				TelteVik.clsdbctl param = (TelteVik.clsdbctl)this.HISTORY_DBCTL_OBJECT;
				clsRegistHistory = new IT2History.clsRegistHistory(ref param);
				clsRegistHistory.setChainInfo(this.CHAIN_CODE, this.CHAIN_NAME);
				clsRegistHistory.setUserInfo(this.USER_CODE, this.USER_NAME);
				this.HISTORY_OBJECT = clsRegistHistory;
				this.historyRegMode = true;
				// This point is reached only on success. Any failure leaves through the rethrow,
				// so the method never returns false.
				result = true;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				Exception ex2 = ex;
				throw ex2;
			}
			return result;
		}

		public void setHistoryDBClose()
		{
			try
			{
				// The registrar is cleared before closing, so setProcHistory stops working even if
				// DBClose then throws. That happens, for example, when the log was never opened
				// and the controller is null. In that case HISTORY_DBCTL_OBJECT and historyRegMode
				// keep their values, and the error is swallowed below.
				this.HISTORY_OBJECT = null;
				((TelteVik.clsdbctl)this.HISTORY_DBCTL_OBJECT).DBClose();
				this.HISTORY_DBCTL_OBJECT = null;
				this.historyRegMode = false;
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				ProjectData.ClearProjectError();
			}
		}

		/// <summary>
		/// A function counts as allowed unless a stored value says otherwise. The result is true
		/// when the table is null or empty, when the key is empty or missing, or when any exception
		/// occurs, including a null key failing on Equals. Only a key that is present is converted:
		/// "False" or 0 gives false, "True" or 1 gives true.
		/// </summary>
		public bool getUserFuncFlag(string key)
		{
			bool result;
			try
			{
				if (Information.IsNothing(this.USER_FUNCTIONAL))
				{
					return true;
				}
				if (this.USER_FUNCTIONAL.Count == 0)
				{
					return true;
				}
				if (key.Equals(string.Empty))
				{
					return true;
				}
				if (!this.USER_FUNCTIONAL.ContainsKey(key))
				{
					return true;
				}
				// Conversions.ToBoolean follows Visual Basic rules, so numeric strings work too:
				// "0" gives false and "2" gives true. A value it cannot convert throws, and the
				// catch turns that into true.
				result = Conversions.ToBoolean(this.USER_FUNCTIONAL[key]);
			}
			catch (Exception ex)
			{
				ProjectData.SetProjectError(ex);
				result = true;
				ProjectData.ClearProjectError();
			}
			return result;
		}

		public string CHAIN_CODE;

		public string CHAIN_NAME;

		public string CHAIN_NAME_KANA;

		public string USER_CODE;

		public string USER_NAME;

		public string USER_NAME_KANA;

		public string DIR_BIN_ORG;

		public string DIR_BIN_NEW;

		public string DIR_XSD;

		public string DIR_CHAIN_RPT;

		public string DIR_CHAIN_XSD;

		public string DIR_MDB;

		public string DIR_XML;

		public string DIR_CHAIN_XML;

		public string DIR_WK;

		public string DIR_PG;

		public string DIR_RPT;

		public string DIR_ROOT;

		public ZenmeRa.clsDBEngineCtl DBECTL;

		public Hashtable SQL_DEFAULT_WHERE_HT;

		public Hashtable SQL_BEFORE_WHERE_HT;

		public Hashtable SQL_AFTER_WHERE_HT;

		public Hashtable SQL_GENERAL_WHERE_HT;

		public string GENERAL_STRING_1;

		public string GENERAL_STRING_2;

		public string GENERAL_STRING_3;

		public string GENERAL_STRING_4;

		public string GENERAL_STRING_5;

		public int GENERAL_NUMBER_1;

		public int GENERAL_NUMBER_2;

		public int GENERAL_NUMBER_3;

		public int GENERAL_NUMBER_4;

		public int GENERAL_NUMBER_5;

		public string SYSCONF_FILE;

		public string USER_MASTER_DB_ENGINE_NAME;

		public string USER_MASTER_USER_LIST_SQL_ID;

		/// <summary>
		/// Typed as object, but setProcHistory casts it to IT2History.clsRegistHistory. Anything
		/// else stored here makes that cast throw.
		/// </summary>
		public object HISTORY_OBJECT;

		/// <summary>
		/// setHistoryDBClose casts this to TelteVik.clsdbctl to call DBClose.
		/// </summary>
		public object HISTORY_DBCTL_OBJECT;

		public Hashtable CHAIN_CODE_TALBLE_COLUMN;

		public Hashtable USER_CODE_TABLE_COLUMN;

		public int DETAIL_MAX_COUNT;

		public int DEFAULT_DETAIL_MAX_COUNT;

		public int CLAIM_CUTOFFTYPE;

		public string[] CLAIM_CUTOFFDAY;

		public int CLAIM_TRN_TYPE;

		public int CLAIM_TRN_METHOD;

		public int CHAIN_SHIPTYPE_SHIPMENT;

		public int CHAIN_SHIPTYPE_NONPACKING;

		public int CHAIN_SHIPTYPE_PACKING;

		public int CHAIN_SHIPTYPE_DEFAULT;

		public int USER_SHIPTYPE;

		public int CHAIN_SHIP_CONDITION_DEFAULT;

		public int USER_SHIP_CONDITION;

		public bool LICENSE_CHAIN;

		public bool LICENSE_BMS;

		public bool CREDITSALE_FLG;

		public int CREDITSALE_MODE;

		public string CREDITSALE_KEY1;

		public string CREDITSALE_KEY2;

		public int CHAIN_CAL_ORIGNL_PRICE;

		public int CHAIN_CAL_ORIGNL_PRICE_TEL;

		public int CHAIN_CAL_SELL_PRICE;

		public int CHAIN_CAL_SELL_PRICE_TEL;

		public int PICK_X_ITEM_CODE;

		public int CHAIN_MODE;

		public bool FORCED_END_FLG;

		public int JXCLIENT_APP;

		public string CHAIN_SBDH_ID;

		public string CHAIN_SBDH_ID_PUBLISHER;

		public string USER_SBDH_ID;

		public string USER_SBDH_ID_PUBLISHER;

		public string CHAIN_SBDH_TYPE_VERSION;

		public string TEST_FLG;

		public string c_GN_TEST_FLG_FILE;

		// MDI の親フォーム(無いときは null: 画面は単独で開く)
		public System.Windows.Forms.Form frmMDI;

		public int CHAIN_DECIMAL_TAX_CALC;

		public int CHAIN_DECIMAL_TAX_CALC_TEL;

		public int CHAIN_DECIMAL_TAXSUM_CALC;

		public int CHAIN_DECIMAL_TAXSUM_CALC_TEL;

		public int CHAIN_TAX_RATE;

		public int CHAIN_TAX_RATE_TEL;

		public int CHAIN_DECIMAL_TAX_CALC_IP;

		public int CHAIN_DECIMAL_TAX_CALC_IP_TEL;

		public int SYSTEM_OEM_FLG;

		public int CHAIN_OVER_ORDER;

		public int CHAIN_OVER_ORDER_TEL;

		public int CHAIN_OVER_ORDER_NO_MEASURE;

		public int CHAIN_OVER_ORDER_NO_MEASURE_TEL;

		public int CHAIN_BMS_SYSTEM;

		public int CHAIN_CAL_QUANT;

		public int CHAIN_CAL_QUANT_TEL;

		public int CHAIN_USER_CD_MODE;

		public int CHAIN_CAL_WEIGHT;

		public int CHAIN_CAL_WEIGHT_TEL;

		public int CHAIN_CAL_QUANT_TOTAL;

		public int CHAIN_CAL_QUANT_TOTAL_TEL;

		public int CHAIN_TRADENO_NEW_OR_BASE;

		public int CHAIN_TRADENO_NEW_OR_BASE_RTN;

		public int CHAIN_CLAIM_EDI_TYPE;

		public string TEST_FLG_SHIP;

		public string TEST_FLG_CLAIM;

		public int CHAIN_PICKING_USED;

		public int CHAIN_PICKING_USED_REC;

		public decimal MAX_AMOUNT_ORIGNL_PRICE_TOTAL;

		public decimal MAX_AMOUNT_SELL_PRICE_TOTAL;

		public decimal MAX_TAX_TOTAL;

		public decimal MAX_QUANT_TOTAL;

		public decimal MAX_ORDERUNIT_QUANT_TOTAL;

		public decimal MAX_UNIT_WEIGHT_TOTAL;

		public decimal MAX_ORIGNL_PRICE;

		public decimal MAX_AMOUNT_ORIGNL_PRICE;

		public decimal MAX_SELL_PRICE;

		public decimal MAX_AMOUNT_SELL_PRICE;

		public decimal MAX_ITEM_TAX;

		public decimal MAX_QUANT;

		public decimal MAX_UNIT_QUANT;

		public decimal MAX_WEIGHT;

		public int CHAIN_SEND_TYPE_SHIPMENT;

		public int CHAIN_SEND_TYPE_PACKING;

		public string USER_CLAIM_CD;

		public string USER_CLAIM_GLN;

		public int CHAIN_EXECAL_INVOICE_TAX;

		public string DBCOLUMN_CLAIM_PRICE;

		public string DBCOLUMN_TOTAL_TAX;

		public string DBCOLUMN_TAXTYPE_CD;

		public string DBCOLUMN_TAX_RATE;

		public int CHAIN_SHIPSEND_USED;

		public int USER_SHIPSEND_USED;

		public bool CHAIN_PACKING_LICENSE;

		/// <summary>
		/// Maps a function key to a value convertible to bool. Only getUserFuncFlag reads it, and a
		/// missing key means allowed.
		/// </summary>
		public Hashtable USER_FUNCTIONAL;

		/// <summary>
		/// Changed only by setHistoryDBOpen and setHistoryDBClose, and exposed read-only through
		/// HISTORY_REGISTER_MODE.
		/// </summary>
		private bool historyRegMode;

		public const string HISTORY_DB_NAME = "IT2history.mdb";
	}
}
