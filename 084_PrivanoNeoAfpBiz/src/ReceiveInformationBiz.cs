using System;
using System.Data;
using Privano.Neo.Base.BusinessLogics;
using Privano.Neo.Afp.DataAccess;

namespace Privano.Neo.Afp.Biz
{
	/// <summary>
	/// 受信情報ビジネスロジッククラス
	/// </summary>
	public class ReceiveInformationBiz : BusinessLogic, IDisposable
	{
		protected string protocol;
		protected string user;
		protected DataSet ds;
		protected ReceiveInformationDa da;

		/// <summary>
		/// コンストラクタ
		/// </summary>
		public ReceiveInformationBiz() {
			user = string.Empty;
			ds = null;
			da = null;
		}

		/// <summary>
		/// プロトコルとユーザ名を指定してインスタンス化
		/// </summary>
		/// <param name="usingProtocol">プロトコル(大文字小文字を区別する)</param>
		/// <param name="usingUser">ユーザ名</param>
		public ReceiveInformationBiz (string usingProtocol, string usingUser) : this() {
			protocol = usingProtocol;
			user = usingUser;
			ds = new DataSet();
			// Data access is bound to the protocol string, which is case-sensitive.
			da = new ReceiveInformationDa (protocol);

			// 受信状態テーブル観測
			try {
				// Loads this user's rows. Any exception, not only a missing table, falls through
				// to Create, which builds an empty status table in the same DataSet.
				da.Read(ds, user);
			} catch (Exception) {	// (初回時)受信状態テーブルが存在しない場合、新規創生
				da.Create(ds);
			}
		}

		/// <summary>
		/// The finalizer only frees the DataSet through Dispose, and Dispose never touches da.
		/// </summary>
		~ReceiveInformationBiz()
		{
			Logging.DebugBegan();
			Dispose();
		}

		/// <summary>
		/// データセットを取得する
		/// </summary>
		public DataSet ReceiveInformation {
			get {
				return ds;
			}
		}
		/// <summary>
		/// データアクセスクラスを取得する
		/// </summary>
		public ReceiveInformationDa DataAccess {
			get {
				return da;
			}
		}

		/// <summary>
		/// オブジェクト資源を解放する
		/// </summary>
		public void Dispose()
		{
			Logging.DebugBegan();
			// The null check and reset let Dispose run more than once, for example from code and
			// then from the finalizer.
			if (ds != null) {
				ds.Dispose();
				ds = null;
			}
		}

		#region "統計情報"
		/// <summary>
		/// 振分待ち受信ファイル数を取得する
		/// </summary>
		/// <param name="files">受信情報ファイル</param>
		/// <returns></returns>
		public int CountProcessing(params string[] files) {
			Logging.DebugBegan();
			// After Dispose, ds is null and that null is passed on to the data access layer. The
			// parameterless constructor also leaves da null, so these calls need the two-argument
			// constructor.
			return da.CountProcessing(ds, files);
		}
		/// <summary>
		/// 振分失敗受信ファイル数を取得する
		/// </summary>
		/// <param name="files">受信情報ファイル</param>
		/// <returns></returns>
		public int CountSuspending(params string[] files) {
			Logging.DebugBegan();
			return da.CountSuspending(ds, files);
		}
		/// <summary>
		/// 完了応答受信待ちの受信ファイル数を取得する
		/// </summary>
		/// <param name="file">受信ファイル</param>
		/// <param name="messageId">メッセージ識別子</param>
		/// <returns></returns>
		public int CountReady(string file, string messageId) {
			Logging.DebugBegan();
			return da.CountReady(ds, file, messageId);
		}
		/// <summary>
		/// 完了応答送信済みの受信ファイル数を取得する
		/// </summary>
		/// <param name="file">受信ファイル</param>
		/// <param name="messageId">メッセージ識別子</param>
		/// <returns></returns>
		public int CountSent(string file, string messageId) {
			Logging.DebugBegan();
			return da.CountSent(ds, file, messageId);
		}
		/// <summary>
		/// 完了応答未送信の受信ファイル数を取得する
		/// </summary>
		/// <param name="file">受信ファイル</param>
		/// <param name="messageId">メッセージ識別子</param>
		/// <returns></returns>
		public int CountUntreated(string file, string messageId) {
			Logging.DebugBegan();
			return da.CountUntreated(ds, file, messageId);
		}

		/// <summary>
		/// FTP送信中ファイル数を取得する
		/// </summary>
		/// <param name="file">受信ファイル</param>
		/// <returns></returns>
		public int CountSendProcessing(string file) {
			Logging.DebugBegan();
			return da.CountSendProcessing(ds, file);
		}
		/// <summary>
		/// 受信済みの受信ファイル数を取得する
		/// </summary>
		/// <param name="file">受信ファイル</param>
		/// <returns></returns>
		public int CountReceived(string file) {
			Logging.DebugBegan();
			return da.CountReceived(ds, file);
		}

		/// <summary>
		/// 受信要求ステータスがtransmitting/transmissionpauseのDataView情報を取得する
		/// </summary>
		/// <param name="files">受信情報ファイル</param>
		/// <returns></returns>
		public DataView GetProcessing(params string[] files) {
			Logging.DebugBegan();
			return da.GetProcessing(ds, files);
		}
		/// <summary>
		/// 受信要求ステータスがsendingのDataView情報を取得する
		/// </summary>
		/// <param name="file">受信情報ファイル</param>
		/// <returns></returns>
		public DataView GetSendProcessing(string file) {
			Logging.DebugBegan();
			return da.GetSendProcessing(ds, file);
		}
		#endregion
	}
}
