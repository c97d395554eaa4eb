/*
 * Loads a DataSet from an XML file and owns its disposal; subclasses override Read and Execute and
 * reach the data through getDatabase or the protected field. Read builds a fresh DataSet through
 * createDatabase, which first disposes any earlier one, so each read replaces the previous data. A
 * failed read disposes the set and rethrows the error wrapped in AfpInfoException with the
 * Execution code.
 */
using System;
using System.Data;

namespace Privano.Neo.Afp.Info {
	/// <summary>パラメータ情報機能でのデータベース操作を行うクラスの基礎になるもの</summary>
	public class Database: IDisposable, IDatabase {
		/// <summary>各テーブルを含むデータベース</summary>
		protected DataSet db;
		/// <summary>開いているファイルへのパス</summary>
		protected string path;

		#region メソッド
		/// <summary>リソースを解放</summary>
		public void Dispose() {
			// メソッドの遷移情報
			Logging.DebugBegan();

			// Dispose is reached from createDatabase, from a failed Read and from the finalizer;
			// setting db to null afterwards makes repeat calls do nothing.
			if (db != null) {
				// 各テーブルを解放
				foreach (DataTable dt in db.Tables) {
					dt.Clear();
					dt.Dispose();
				}

				// データベースを解放
				db.Clear();
				db.Dispose();
				db = null;
			}
		}

		/// <summary>パラメータ情報データベースを読み込む</summary>
		/// <param name="baseDataPath">パラメータ情報データベースのパス</param>
		public virtual void Read(string baseDataPath) {
			// メソッドの遷移情報
			Logging.DebugBegan();

			try {
				createDatabase();
				path = baseDataPath;

				// XMLファイルから読み込み
				db.ReadXml(path);
			} catch (Exception ex) {
				// After a failed read db is null, so getDatabase returns null until a later Read
				// succeeds.
				Dispose();
				throw new AfpInfoException(ResultCodes.Execution, ex);
			}
		}

		/// <summary>処理を行う</summary>
		public virtual void Execute() {
			// メソッドの遷移情報
			Logging.DebugBegan();
		}

		/// <summary>デフォルト値によるデータベースの生成</summary>
		/// <returns>生成したデータベースのインスタンス</returns>
		protected DataSet createDatabase() {
			// メソッドの遷移情報
			Logging.DebugBegan();

			Dispose();
			db = new DataSet();
			return db;
		}

		/// <summary>指定したデータベース名によるデータベースの生成</summary>
		/// <param name="dataSetName">作成するデータベースの名前</param>
		/// <returns>生成したデータベースのインスタンス</returns>
		protected DataSet createDatabase(string dataSetName) {
			// メソッドの遷移情報
			Logging.DebugBegan();

			createDatabase();
			db.DataSetName = dataSetName;
			return db;
		}

		/// <summary>データベースの取得</summary>
		/// <returns>当クラスで管理しているデータベース</returns>
		protected DataSet getDatabase() {
			Logging.DebugBegan();

			return db;
		}
		#endregion

		#region コンストラクタ/デストラクタ
		/// <summary>コンストラクタ</summary>
		public Database(): base() {	// コンストラクタの遷移情報
			Logging.DebugBegan();

			// 初期化
			db = null;
			path = string.Empty;
		}
		/// <summary>コンストラクタ</summary>
		/// <param name="baseDataPath">パラメータ情報データベースのパス</param>
		public Database(string baseDataPath): this() {
			// Read throws AfpInfoException on failure, so this constructor throws as well.
			Read(baseDataPath);
		}

		/// <summary>デストラクタ</summary>
		~Database() {
			Dispose();
		}
		#endregion
	}
}
