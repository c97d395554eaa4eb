/*
 * A static entry point over the shared Common and Logging objects: it returns settings, formats
 * message text by id, and records info or error operation entries on one shared Logging instance.
 */
using System;
using System.Text;
using Privano.Neo.Afp.Info.Resources;

namespace Privano.Neo.Afp.Info
{
	/// <summary>
	/// 発信元の共通実装
	/// </summary>
	public class CommonData
	{
		/// <summary>
		/// Creating _instance here runs the private constructor during type initialization, which
		/// creates _logging and loads settings before any static method uses them; _logging has no
		/// initializer of its own, so it is not reset afterwards.
		/// </summary>
		static private CommonData _instance = new CommonData();
		static private Logging _logging;


		/// <summary>
		/// 設定情報クラスの中から指定した設定項目を戻す。
		/// </summary>
		/// <param name="name">設定項目名</param>
		/// <returns>値</returns>
		static public string GetSettingValue(string name)
		{
			return Common.GetSystemSettings(name);
		}

		/// <summary>
		/// メッセージＩＤから文字を返す
		/// </summary>
		static public string GetMessage(string id, params string[] variables)
		{
			Common common = Common.GetInstance();

			// The id is set on the shared Common instance, and both the fixed and variable parts
			// are read from it; if either call throws, the fallback text naming the id is appended
			// after whatever was already added.
			common.MessageID = id;

			StringBuilder message = new StringBuilder();

			try
			{
				message.Append(common.GetFixedMessage());
				message.Append(common.GetVariableMessage(variables));
			}
			catch (Exception ex)
			{
				Logging.DebugException(ex);

				message.Append(string.Format("{0} は登録されてなぁいよぉ!!!@_@", id));
			}

			return message.ToString();
		}

		static public Common GetCommon()
		{
			return Common.GetInstance();
		}

		private static void putOperation(params string[] variables)
		{
			Logging.DebugBegan();

			_logging.OperationAppend(variables);
		}

		public static void SetRelationId(string id)
		{
			CommonData instance = _instance;

			_logging.RelationID = id;
		}


		public static void PutError(string id, params string[] variables)
		{
			Logging.DebugBegan();

			// Status and id are set on the single shared Logging object immediately before
			// appending, so they describe this entry.
			_logging.OperationStatus = Logging.OperationStatusType.Error;
			_logging.OperationID = id;

			putOperation(variables);
		}

		public static void PutInfo(string id, params string[] variables)
		{
			Logging.DebugBegan();

			_logging.OperationStatus = Logging.OperationStatusType.Info;
			_logging.OperationID = id;

			putOperation(variables);
		}


		private CommonData()
		{
			_logging = new Logging();

			Common common = Common.GetInstance();
			common.GetSetting();
		}
	}
}
