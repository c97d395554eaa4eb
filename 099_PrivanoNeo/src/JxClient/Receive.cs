/*
 * Receives business documents from a SOAP endpoint and stores each one as a local file, with an
 * optional decompression step, an optional backup and a CSV line in receive-information files.
 * executeSoapSession runs executeSoap for one or more rounds. Each round sends GetDocument,
 * retrying on connection errors and on an empty mailbox, and streams the response to a file. It
 * then matches the returned format and document type to an entry in parameters, checks the message
 * ID against earlier receipts, writes the base64 data element to disk, records the receipt, and
 * finally sends ConfirmDocument. Round state lives in shared fields: getMessageId and the other
 * get* fields are filled by parseGetDocumentResponse, currentParameter by isCorrectReceiveData,
 * and receiveInformationData row 0 by createReceiveInformationData and
 * updateReceiveInformationDataReceiving. Later steps read these fields, so the call order inside
 * executeSoap must be kept.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Net;
using System.Text;
using System.Xml;
using System.Xml.Linq;
using Privano.Neo.Resources;
using System.Data;
using System.Xml.XPath;
namespace Privano.Neo.JxClient {
	/// <summary>
	/// <para lang="ja">受信処理を提供します。</para>
	/// </summary>
	public class Receive : JxMethod {
		#region この属性は、この型のすべての属性を定義します。

		/// <value>
		/// <para lang="ja"> IO バッファ サイズ を取得します。</para>
		/// </value>
		protected const int IO_BUFFER = 8192; // IO バッファ サイズ
		/// <value>
		/// <para lang="ja"> 受信情報ファイルの行に記述するCSVのカラム定義 を取得または設定します。</para>
		/// </value>
		protected System.Collections.Generic.SortedDictionary<int, bool> receiveInformationReferenceColumns; // CSVカラム定義
		/// <value>
		/// <para lang="ja"> 受信情報ファイルの行に記述するCSVの区切り文字 を取得または設定します。</para>
		/// </value>
		protected string receiveInformationSeparator; // CSV区切り文字
		/// <value>
		/// <para lang="ja">受信情報ファイルの行の文字列</para>
		/// </value>
		protected DataTable receiveInformationData; // 受信情報の文字列
		/// <value>
		/// <para lang="ja"> 現在の受信パラメータ を取得または設定します。</para>
		/// </value>
		protected ReceiveDocumentParameters currentParameter; // 現在の受信パラメータ
		/// <value>
		/// <para lang="ja"> 受信済みのメッセージIDである場合の動作 を取得または設定します。</para>
		/// </value>
		protected bool isMessageIdDoubly = false; // 受信済みのメッセージIDである場合の動作
		/// <value>
		/// <para lang="ja"> メッセージIDの処理を行わない場合の動作 を取得または設定します。</para>
		/// </value>
		protected bool isNotMessageIdDoubly = false; // メッセージIDの処理を行わない場合の動作
		/// <value>
		/// <para lang="ja"> 受信件数 を取得または設定します。</para>
		/// </value>
		protected int receiveCount = 0; //受信件数
		/// <value>
		/// <para lang="ja"> 連続受信回数 を取得または設定します。</para>
		/// </value>
		protected int continuousReceiveCount;
		/// <value>
		/// <para lang="ja"> ファイル受信リトライ間隔(ミリ秒) を取得または設定します。</para>
		/// </value>
		protected int noFileRetryInverval;
		/// <value>
		/// <para lang="ja"> ファイル受信リトライ数 を取得または設定します。</para>
		/// </value>
		protected int noFileRetryCount;
		/// <value>
		/// <para lang="ja"> 受信パラメータ を取得または設定します。</para>
		/// </value>
		protected SortedDictionary<int, ReceiveDocumentParameters> parameters;
		/// <value>
		/// <para lang="ja">受信成功件数を返します。</para>
		/// </value>
		public Int32 ReceiveCount {
			// Counts documents fully stored in the current session. executeSoapSession resets it
			// to 0, and executeSoap increments it only after the file, backup, information line
			// and message ID have all succeeded.
			get {return this.receiveCount;}
		}
		/// <value>
		/// <para lang="ja">連続受信回数を返します。</para>
		/// </value>
		public Int32 ContinuousReceiveCount {
			// With 0, executeSoapSession never advances its loop counter, so rounds repeat until a
			// round ends with an error level other than None (for example the Warn set when the
			// server has no document). A positive value caps the number of rounds.
			get {return this.continuousReceiveCount;}
			set {this.continuousReceiveCount = value;}
		}
		/// <summary>
		/// Milliseconds passed to sleepInterval between the no-file retries of executeSoap.
		/// </summary>
		public Int32 NoFileRetryInverval {
			get {return this.noFileRetryInverval;}
			set {this.noFileRetryInverval = value;}
		}
		/// <summary>
		/// Upper bound for no-file retries: a value of N allows at most N+1 GetDocument attempts
		/// per round, and 0 allows exactly one.
		/// </summary>
		public Int32 NoFileRetryCount {
			get {return this.noFileRetryCount;}
			set {this.noFileRetryCount = value;}
		}
		/// <value>
		/// <para lang="ja">受信パラメータを返します。</para>
		/// </value>
		public SortedDictionary<int, ReceiveDocumentParameters> Parameters {
			// Keys are read as 0..Count-1 by setProtocol and getDocumentResponse, and key 0 by
			// createGetDocumentMessage, so callers are expected to number entries consecutively
			// from 0.
			get {return this.parameters;}
			set {this.parameters = value;}
		}
		/// <remarks>
		/// <para lang="ja">振分先ファイル名</para>
		/// <para lang="ja">JxMethodのファイル(JX.File)は自由に作成できるファイルです。</para>
		/// <para lang="ja">ただし、Receiveでは、受信パラメータから取得する、ファイルをJX.File[0]とします。</para>
		/// <para lang="ja">Receiveで使用したいファイルをPreReceiveファイルで使用できるファイルのレプリケーションや、</para>
		/// <para lang="ja">受信情報ファイルの参照や上書きをすることが有るため、</para>
		/// <para lang="ja">最初から作成されているJX.File[0]をJX.FileNameにコピーし、JxMethodのファイルとして参照してください。</para>
		/// </remarks>
		public String FileName { get; set; }
		/// <summary>
		/// Session-wide receive-information file. executeSoapSession calls Equals on it and deletes
		/// the file if it exists, so it must be non-null before a session starts;
		/// writeReceiveInformation then appends one line per stored document.
		/// </summary>
		public String ReceiveInformationFileName { get; set; }
		/// <summary>
		/// When true, executeSoap calls deleteFiles before writing, which removes the target file
		/// and its numbered variants.
		/// </summary>
		public Boolean IsPreprocessing { get; set; }
		public Boolean IsAppliedAllReceiveFile { get; set; }
		/// <summary>
		/// Enables the outer no-file retry loop in executeSoap; when false, an empty mailbox ends
		/// the round after one GetDocument exchange.
		/// </summary>
		public Boolean IsRetry { get; set; }
		/// <summary>
		/// Read by executeSoapSession and IsEndedNormally to pick the return code and final message
		/// when no document was stored.
		/// </summary>
		public Boolean IsNoReceiveFile { get; set; }
		/// <summary>
		/// When true and a session stores nothing without exceeding Warn, MakeZeroByteFile creates
		/// ZeroByteFileName.
		/// </summary>
		public Boolean IsMakeZeroByteFile { get; set; }
		public String ZeroByteFileName { get; set; }
		/// <summary>
		/// Only the value No routes received data through a temporary file and Decompress. Any
		/// other value writes the decoded data straight to the target path.
		/// </summary>
		public Common.IsDecompress IsDecompress { get; set; }

		#endregion

#region eventsFields

		/// <value>
		/// <para lang="ja">ファイル受信イベントハンドラです。</para>
		/// </value>
		/// <remarks>
		/// <para lang="ja">ファイル受信に成功すると発生します。</para>
		/// <para lang="ja">OnSavedFileメソッドでイベント発生に応答する処理を実装できます。</para>
		/// </remarks>
		public event EventHandler SavedFile;

		/// <value>
		/// <para lang="ja">受信完了イベントハンドラです。</para>
		/// </value>
		/// <remarks>
		/// <para lang="ja">受信完了すると発生します。</para>
		/// <para lang="ja">OnEndedReceptionメソッドでイベント発生に応答する処理を実装できます。</para>
		/// </remarks>
		public event EventHandler EndedReception;


#endregion eventsFields

#region eventsEventHandlers
		/// <summary>
		/// <para lang="ja">ファイル受信後の処理です。</para>
		/// </summary>
		/// <remarks>
		/// <para lang="ja">ファイル受信後の処理です。</para>
		/// <para lang="ja">SavedFileイベントで呼び出されます。</para>
		/// <para lang="ja">ファイル受信後にイベントを発生させ、処理を設定することができます。</para>
		/// </remarks>
		/// <param name="sender">
		/// <para lang="ja">イベント発生オブジェクト</para>
		/// </param>
		/// <param name="e">
		/// <para lang="ja">イベント</para>
		/// </param>
		protected void OnSavedFile(Object sender, EventArgs e) {
			// Default SavedFile handler with no body. Registering it keeps the event non-null, so
			// the direct SavedFile invocation in executeSoap does not throw when no caller has
			// subscribed.
			return;
		}

		/// <summary>
		/// <para lang="ja">受信完了後の処理です。</para>
		/// </summary>
		/// <remarks>
		/// <para lang="ja">受信完了後の処理です。</para>
		/// <para lang="ja">EndedReceptionイベントで呼び出されます。</para>
		/// <para lang="ja">受信完了後にイベントを発生させ、処理を設定することができます。</para>
		/// </remarks>
		/// <param name="sender">
		/// <para lang="ja">イベント発生オブジェクト</para>
		/// </param>
		/// <param name="e">
		/// <para lang="ja">イベント</para>
		/// </param>
		protected void OnEndedReception(Object sender, EventArgs e) {
			// Default EndedReception handler. Like OnSavedFile, it keeps the event non-null for
			// the unguarded invocation after each round in executeSoapSession.
			return;
		}

		/// <summary>
		/// <para lang="ja">既定のイベントハンドラを登録します。</para>
		/// </summary>
		protected override void setDefaultEvents() {
			// Base handlers are registered first, then this class's two defaults; both
			// constructors call this method before anything else.
			Logging.DebugBegan();
			base.setDefaultEvents();
			this.SavedFile += new EventHandler(this.OnSavedFile);
			this.EndedReception += new EventHandler(this.OnEndedReception);
		}

#endregion eventsEventHandlers

		#region this 属性
		/// <value>
		/// <para lang="ja"> SEARCH_SETTINGS_JXRECEIVEFILELISTITEM を取得します。</para>
		/// </value>
		protected readonly String        SEARCH_SETTINGS_JXRECEIVEFILELISTITEM = "JXReceiveFileListItem";

		/// <value>
		/// <para lang="ja"> メッセージID を取得します。</para>
		/// </value>
		protected String getMessageId = String.Empty;
		/// <value>
		/// <para lang="ja"> ドキュメントフォーマットタイプ を取得します。</para>
		/// </value>
		protected String getFormatType = String.Empty;
		/// <value>
		/// <para lang="ja"> ドキュメントタイプ を取得します。</para>
		/// </value>
		protected String getDocumentType = String.Empty;
		/// <value>
		/// <para lang="ja"> 圧縮技術 を取得します。</para>
		/// </value>
		protected String getCompressType = String.Empty;
		/// <value>
		/// <para lang="ja"> 受信データ を取得します。</para>
		/// </value>
		protected String getData = String.Empty;
		/// <value>
		/// <para lang="ja"> 応答結果 を取得します。</para>
		/// </value>
		protected String getResult = String.Empty;
		/// <value>
		/// <para lang="ja"> 確認結果 を取得します。</para>
		/// </value>
		protected String confirmResult = String.Empty;
		/// <value>
		/// <para lang="ja"> 受信情報ファイルの文字コード を取得します。</para>
		/// </value>
		protected Encoding receiveInformationFileEncoding = Encoding.GetEncoding("Shift_JIS");

		#endregion this 属性


		/// <summary>
		/// <para lang="ja">初期化処理を行います。</para>
		/// </summary>
		/// <remarks>
		/// <para lang="ja">イベントを登録します。受信パラメータ日受信情報のデータテーブルを作成し初期化します。</para>
		/// </remarks>
		public Receive() {
			// Unlike the Logging overload, this constructor neither sets SucceedingLog nor calls
			// ResultData.Initialize. executeSoap later reads SucceedingLog.OperationDatetime, so
			// that property must be set before a session runs.
			Logging.DebugBegan();
			this.setDefaultEvents();
			// Starts empty; callers add entries before executing. ClearParameters empties it
			// again.
			this.parameters = new System.Collections.Generic.SortedDictionary<int, ReceiveDocumentParameters>();
			// Loads the CSV column switches and the separator from system settings once per
			// instance; ClearParameters reloads only the columns.
			initializeReceiveInformationSetting();
		}

		/// <summary>
		/// <para lang="ja">初期化処理を行います。</para>
		/// </summary>
		/// <remarks>
		/// <para lang="ja">イベントを登録します。受信パラメータと受信情報のデータテーブルを作成し初期化します。</para>
		/// </remarks>
		/// <param name="instance">
		/// <para lang="ja">親ロギング</para>
		/// </param>
		public Receive(Logging instance)
			: base(instance) {
			Logging.DebugBegan();
			this.setDefaultEvents();
			this.parameters = new System.Collections.Generic.SortedDictionary<int, ReceiveDocumentParameters>();
			initializeReceiveInformationSetting();
			// executeSoap, backupReceiveFile and IsEndedNormally read SucceedingLog, so it is set
			// here from the parent logger.
			this.SucceedingLog = instance;
			ResultData.Initialize();
		}
		/// <summary>
		/// <para lang="ja">受信する情報のCSV出力定義と区切り文字を初期化します。</para>
		/// </summary>
		private void initializeReceiveInformationSetting() {
			// The table is built lazily on the first createReceiveInformationData call, so only
			// the reference is reset here.
			receiveInformationData = null;
			// getCsvColumnsOutputDefinition returns null when reading settings fails, after
			// recording a Fatal result.
			this.receiveInformationReferenceColumns = getCsvColumnsOutputDefinition();
			this.receiveInformationSeparator = getCsvSeparator();
		}

		/// <summary>
		/// <para lang="ja">受信パラメータをクリアします。</para>
		/// </summary>
		/// <remarks>
		/// <para lang="ja">受信パラメータをクリアします。このメソッドを使用する事でメモリーの開放を行うことができます。</para>
		/// <para lang="ja">受信対象を変更する場合は、このメソッドで前回設定した受信パラメータをクリアした後、</para>
		/// <para lang="ja">新たにパラメータを追加してください。</para>
		/// </remarks>
		public void ClearParameters() {
			// Empties the parameter set and drops the receive-information table so the next round
			// rebuilds it with fresh columns.
			Logging.DebugBegan();
			this.parameters.Clear();
			if (receiveInformationData != null)
			{
				receiveInformationData.Clear();
				// After disposal the reference is set to null, which makes
				// createReceiveInformationData recreate the columns from the enum.
				receiveInformationData.Dispose();
				receiveInformationData = null;
			}
			this.receiveInformationReferenceColumns.Clear();
			// Reloads the column switches from settings so a changed configuration takes effect
			// for the next set of parameters.
			this.receiveInformationReferenceColumns = getCsvColumnsOutputDefinition();
		}
		/// <summary>
		/// <para lang="ja">SOAPメソッドの実行前に、必要なプロパティの設定があるかチェックします。</para>
		/// </summary>
		/// <returns>
		/// <para lang="ja">不足がある場合は、<c>true</c>を返します。</para>
		/// </returns>
		protected override bool HasSoapPropertyError() {
			// Returns true at the first missing setting and passes its name to setResult, so only
			// one gap is reported per call.
			Logging.DebugBegan();

			// Base property checks run first; the two Specification checks below apply only to
			// receiving.
			if (this.HasPropertyError()) {return true;}

			// An empty UserSpecification later leaves the senderId placeholder of the
			// ConfirmDocument request empty, and an empty SelfSpecification does the same for
			// receiverId, so both are required.
			if (this.httpParameters.UserSpecification.Equals(String.Empty)) {this.setResult("UserSpecification"); return true;}
			if (this.httpParameters.SelfSpecification.Equals(String.Empty)) {this.setResult("SelfSpecification"); return true;}

			return false;
		}
		/// <summary>
		/// <para lang="ja">SOAPメソッドを実行する前に結果変数をクリアします。</para>
		/// </summary>
		protected override void clearResultVariables() {
			Logging.DebugBegan();
			base.clearResultVariables();
		}

		/// <summary>
		/// <para lang="ja">SOAPメソッドを実行します。</para>
		/// </summary>
		/// <remarks>
		/// <para lang="ja">必要なプロパティの設定があるかチェックした上でSOAPメソッドを実行します。</para>
		/// </remarks>
		protected override void executeSoapSession() {
			// Runs a full receive session: it clears old information files, runs receive rounds,
			// then maps the outcome to ReturnCode and writes the parent result through
			// IsEndedNormally.
			Logging.DebugBegan();

			base.executeSoapSession();
			// Ends up holding IsDeleteDuplicated of the last parameter in ascending key order,
			// because the loop overwrites it on each pass.
			bool isDeleteDuplicated = false;

			try
			{
				// Removes the information files left by an earlier session, because
				// writeReceiveInformation only ever appends to them.
				if (!this.ReceiveInformationFileName.Equals(String.Empty)
					&& System.IO.File.Exists(this.ReceiveInformationFileName)) { System.IO.File.Delete(this.ReceiveInformationFileName); }
				foreach (ReceiveDocumentParameters dParameter in this.Parameters.Values) {
					if (!dParameter.ReceiveInformationFileName.Equals(String.Empty)
						&& System.IO.File.Exists(dParameter.ReceiveInformationFileName)) { System.IO.File.Delete(dParameter.ReceiveInformationFileName); }
					isDeleteDuplicated = dParameter.IsDeleteDuplicated;
				}
			}
			catch (Exception ex) {
				// A failure to delete an information file aborts the session before any request is
				// sent.
				this.lastResultCode = Common.ResultCode.Error;
				this.ReturnCode = Common.ReturnCode.Failure;
				this.putError("20101131", new string[]{ex.Message});
				this.putFailure(Logging.ExecuteAttributeType.ContinuousRecieveParent, "20101866", new string[]{this.httpParameters.HostUrl});
				return;
			}

			// Reset here because IsEndedNormally and the return-code rules below judge the session
			// by this count.
			this.receiveCount = 0;
			// The bound is 1 when continuousReceiveCount is 0, but i only advances when the count
			// is positive. In that case the loop exits only through the break below. With a count
			// of 3, at most three rounds run.
			for (Int32 i = 0; i < (continuousReceiveCount == 0 ? 1 : continuousReceiveCount); ) {
				Logging.Debug(String.Format("    受信{0}回目", i));

				this.executeSoap();
				// Raised after every round, including rounds that failed or found no document.
				this.EndedReception(this, new EventArgs());
				// Any recorded error level, including the Warn for an empty mailbox, stops further
				// rounds.
				if (this.lastErrorLevel != Common.ErrorLevel.None) {break;}
				if (continuousReceiveCount > 0) { i++; }
			}
			Logging.Debug(String.Format("  連続受信 完了", continuousReceiveCount));

			// Nothing stored and nothing worse than Warn: the code starts from Success and then
			// downgrades. Without IsNoReceiveFile, the result is Canceled unless a duplicate was
			// dropped. If a duplicate was dropped and the last parameter deletes duplicates,
			// IsDuplicateExitCode chooses Duplicated (zero) or Canceled.
			if (this.lastResultCode  <= Common.ResultCode.Warn && this.receiveCount == 0) {
				this.ReturnCode = Common.ReturnCode.Success;
				if (!this.IsNoReceiveFile) {
					if (this.isMessageIdDoubly) {
						if (isDeleteDuplicated) {
							if (this.IsDuplicateExitCode == Common.IsDuplicateExitCode.zero) {
								this.ReturnCode = Common.ReturnCode.Duplicated;
							} else {
								this.ReturnCode = Common.ReturnCode.Canceled;
							}
						}
					} else {
						this.ReturnCode = Common.ReturnCode.Canceled;
					}
				}
				// A failed zero-byte file leaves lastResultCode Fatal, which lowers the return
				// code to Warning.
				if (this.IsMakeZeroByteFile) {
					this.MakeZeroByteFile();
					if (this.lastResultCode == Common.ResultCode.Fatal) {
						this.ReturnCode = Common.ReturnCode.Warning;
					}
				}
			} else if (Common.ResultCode.Warn >= this.lastResultCode && 0 < this.receiveCount
				&& !this.IsNoReceiveFile && !isDeleteDuplicated)
				{ this.ReturnCode = Common.ReturnCode.Success; }
			// IsEndedNormally also writes the parent log entry and the ResultData end record, and
			// its final branch reads the ReturnCode chosen above, so it has to run last.
			if (IsEndedNormally()) { this.ReturnCode = Common.ReturnCode.Success; }  //「受信したファイルはありませんでした。」であっても、他に問題のないときは成功扱いにする
		}

		/// <summary>
		/// <para lang="ja">SOAPメソッドを一回実行します。</para>
		/// </summary>
		/// <remarks>
		/// <para lang="ja">SOAPメソッドを実行します。</para>
		/// </remarks>
		protected void executeSoap() {
			// Performs one receive round: a GetDocument exchange with retries, then storage of the
			// returned document, then ConfirmDocument with retries.
			Logging.DebugBegan();

			// Appends a new information row. The steps below read Rows[0] and remove it after
			// storage.
			this.createReceiveInformationData();

			Logging.Debug(string.Format("ファイル受信リトライ 最高 {0} 回、間隔 {1}、リトライする? {2}"
					, this.noFileRetryCount, this.noFileRetryInverval, this.IsRetry.ToString()));
			this.putInfo("20101050", new string[]{});

			// Marks the start of this round in the result data with the parent log's operation
			// time.
			ResultData.SetResultComReceiveBegin(SucceedingLog.OperationDatetime);

			Int32 noFileRetryCnt = 0; // ファイル受信リトライ数を初期化
			ExtendedFileInfo eFileInfo;
			// Outer loop: no-file retries, governed by IsRetry and noFileRetryCount. Inner loop:
			// connection-error retries, governed by httpParameters.
			do {
				Logging.Debug(String.Format("受信処理 通信障害リトライ 最高 {0} 回、間隔 {1}、リトライする? {2}"
					, this.httpParameters.ErrorRetryCount, this.httpParameters.ErrorRetryInterval, this.httpParameters.IsConnectionErrorRetry.ToString()));
				// No increment clause: errRetryCnt advances only on a counted retry, and a
				// TryNewRequest role repeats the request without counting or sleeping.
				for (int errRetryCnt = 0; ; )
					{
					if (this.isTerminatedSession()) {break;}
					Logging.Debug(String.Format("      通信障害リトライ {0} 回目", errRetryCnt));

					// Clears the previous attempt's result so a stale error cannot decide this
					// attempt's retry.
					this.clearResultVariables();

					// NeoError is a placeholder that later steps overwrite once the exchange gets
					// further.
					this.ReturnCode = Common.ReturnCode.NeoError;
					// getDocument records the failure and leaves roleToRetry set when sending
					// fails, so the response is read only after a successful send.
					this.getDocument();
					if (this.lastResultCode == Common.ResultCode.Success) {
						if (this.isTerminatedSession()) {break;}
						this.getDocumentResponse();
						// A parsed response with an error level below Failure (including the Warn
						// for no document), or an Error or Fatal level, is final and is not
						// retried on a connection basis.
						if (this.lastErrorLevel < Common.ErrorLevel.Failure || this.lastErrorLevel == Common.ErrorLevel.Error || this.lastErrorLevel == Common.ErrorLevel.Fatal) {
							break;
						}
					}
					// Skip ends the loop at once; it later turns into the Terminated return code.
					if (Common.ResultCode.Skip == this.lastResultCode) {break;}
					else if (this.roleToRetry != RolesToRetry.TryNewRequest) {
						// Only a ForCount role with connection retry enabled is counted and
						// retried; any other role ends the loop.
						if (this.roleToRetry != RolesToRetry.ForCount || !this.httpParameters.IsConnectionErrorRetry || this.isTerminatedSession()) {break;}
						errRetryCnt++;
						// With ErrorRetryCount 2, the count reaches 3 after the third failed
						// attempt and the loop stops, so at most three attempts run.
						if (this.httpParameters.ErrorRetryCount < errRetryCnt) {break;}
						this.sleepInterval(this.httpParameters.ErrorRetryInterval);
					}
				}
				Logging.Debug("  通信障害リトライ 完了");
				// Retries only when the level is above None but not above Warn, nothing has been
				// stored yet, IsRetry is on, and the session was not skipped or terminated. The
				// typical case is the server reporting no document.
				if (this.lastErrorLevel > Common.ErrorLevel.Warn
					|| this.lastErrorLevel == Common.ErrorLevel.None
					|| this.receiveCount > 0 || !this.IsRetry || Common.ResultCode.Skip == this.lastResultCode || this.isTerminatedSession()) {break;}

				// Counted after a Warn attempt. With noFileRetryCount 1, the second Warn makes the
				// count 2 and ends the loop.
				noFileRetryCnt++;
				if (noFileRetryCount < noFileRetryCnt) {break;}

				this.sleepInterval(noFileRetryInverval);
			} while (true);


			// A skipped round records Terminated and stops here without storing a document or
			// confirming.
			if (Common.ResultCode.Skip == this.lastResultCode) {
			    this.ReturnCode = Common.ReturnCode.Terminated;
			} else {

				// Levels up to Error log the end of reception as info; anything above that is
				// logged as an error.
				if (this.lastErrorLevel <= Common.ErrorLevel.Error) {
					this.putInfo("20101051", new string[]{});
				} else {
					this.putError("20101052", new string[]{});
				}

				Logging.Debug("  ファイル受信リトライ 完了");

				// Any non-None level ends the round here, including the Warn for an empty mailbox.
				// In that case nothing is stored and no confirmation is sent.
				if (this.lastErrorLevel != Common.ErrorLevel.None) {
					this.setProtocol(this.File, this.lastResultCode);
					return;
				}

				eFileInfo = new ExtendedFileInfo(this.SucceedingLog);

				// isCorrectReceiveData sets currentParameter, which every later step of this round
				// reads.
				if (this.isCorrectReceiveData()) {
					// A duplicate that is to be dropped is not stored, but the round still
					// continues to the confirmation below when lastResultCode is Success. A
					// duplicate whose parameter keeps duplicates returns false and is stored
					// again.
					if (this.isDoublyReceived()) {
						// 重複したメッセージIDの場合のパターン
						ResultData.SetResultComReceived(this.user, this.SendOrReceive.ToString());
					} else if (lastResultCode == Common.ResultCode.Success && !isTerminatedSession()) {
						eFileInfo.Protocol = this.PROTOCOL;
						eFileInfo.User = this.user;
						eFileInfo.File = this.file;
						eFileInfo.DataFiles = this.TransmissionDataFiles;

						ResultData.SetResultComReceived(eFileInfo.User, this.SendOrReceive.ToString());

						// Resolves the target path for the chosen mode; the result reports
						// OverflowedNumber when no further numbered name can be produced.
						eFileInfo.Initialize(this.currentParameter.ReceiveDataFileName, this.currentParameter.MakeReceiveFileMode);

						if (eFileInfo.LastResult == ExtendedFileInfo.ResultCode.OverflowedNumber)
						{
							this.putError("20101132", new string[]{this.getMessageId, this.getFormatType, this.getDocumentType});
							this.setExecChild("20101763", new string[]{this.httpParameters.HostUrl});
							this.setExecParent("20101763", new string[]{this.httpParameters.HostUrl});
							this.setResult(Common.ResultCode.Failure, string.Empty, Common.ErrorLevel.Critical);
						} else if (eFileInfo.LastResult == ExtendedFileInfo.ResultCode.Fatal) {
							this.setExecChild("20101763", new string[]{this.httpParameters.HostUrl});
							this.setExecParent("20101763", new string[]{this.httpParameters.HostUrl});
							this.setResult(Common.ResultCode.Failure, string.Empty, Common.ErrorLevel.Critical);
						} else {
							// The information row must be filled before storage, because
							// backupReceiveFile reads its BackupFile column.
							this.updateReceiveInformationDataReceiving(eFileInfo);

							if (!isTerminatedSession()) {
								// 実行前処理
								if (this.IsPreprocessing) {
									// Removes any earlier copies at the target name before the new
									// data is written.
									deleteFiles(eFileInfo);
								}

								if (lastResultCode == Common.ResultCode.Success && !isTerminatedSession()) {
									writeReceiveFile(eFileInfo);
									// A decompression failure sets the Skip return code. Because
									// lastResultCode is then not Success, the round ends below
									// without confirming.
									if (Common.ResultCode.DecompressError == this.lastResultCode) {
										this.ReturnCode = Common.ReturnCode.Skip;
									} else if (lastResultCode == Common.ResultCode.Success && !isTerminatedSession()) {

										// A backup failure lowers ReturnCode to Warn and leaves
										// lastResultCode non-Success, which skips the information
										// line and the message ID.
										if (this.currentParameter.IsReceiveDataBackup) {
											backupReceiveFile(eFileInfo);
											if (lastResultCode != Common.ResultCode.Success) {
												this.ReturnCode = Common.ReturnCode.Warn;
											}
										}

										if (lastResultCode == Common.ResultCode.Success && !isTerminatedSession()) {
											writeReceiveInformation();
											if (lastResultCode == Common.ResultCode.Success) {
												// The message ID is saved only after the file and
												// information line succeed. A document that failed
												// to store is therefore not treated as a duplicate
												// on the next receive.
												saveMessageId();
												if (lastResultCode == Common.ResultCode.Success) {
													// The count and the SavedFile event mark a complete
													// store; IsEndedNormally relies on this count.
													receiveCount++;
													this.SavedFile(this, new EventArgs());
												}
											}
										}
									}
								}
							}
						}
					}
				}
				// Removes the row created at the start of this round, which keeps Rows[0] pointing
				// at the current round's row next time.
				this.receiveInformationData.Rows.RemoveAt(0);

				if (Common.ResultCode.Skip != this.lastResultCode) {
					if (lastResultCode != Common.ResultCode.Success)
					{
						// Storage failed: the accumulated child failure message is logged and the
						// round ends without sending ConfirmDocument, so the server still holds
						// the document.
						this.putFailure(Logging.ExecuteAttributeType.ContinuousRecieveChild, this.executeMessageIdOfChildren, this.executeMessagesOfChildren);
						ResultData.SetResultComEndChild(eFileInfo.File, eFileInfo.AdoptedFileName,
							(int)this.lastResultCode, this.SucceedingLog.ExecuteDateTime);
						this.setProtocol(this.File, this.lastResultCode);
						return;
					}

					// Dropped duplicates are logged without a file name because none was written.
					if (isMessageIdDoubly) {
						this.putSuccess(Logging.ExecuteAttributeType.ContinuousRecieveChild, "20101762",
							new String[] { this.httpParameters.HostUrl, this.getMessageId, this.getFormatType, this.getDocumentType });
					} else {
						this.putSuccess(Logging.ExecuteAttributeType.ContinuousRecieveChild, "20101761",
							new String[] { this.httpParameters.HostUrl, this.getMessageId, this.getFormatType, this.getDocumentType, eFileInfo.AdoptedFileName });
					}

					ResultData.SetResultComEndChild(eFileInfo.File, eFileInfo.AdoptedFileName,
						(int)this.lastResultCode, this.SucceedingLog.ExecuteDateTime);
					if (this.lastResultCode == Common.ResultCode.Fatal) {
						this.setProtocol(this.File, this.lastResultCode);
						return;
					}
				}

				Logging.Debug(String.Format("確認処理 通信障害リトライ 最高 {0} 回、間隔 {1}、リトライする? {2}"
					, this.httpParameters.ErrorRetryCount, this.httpParameters.ErrorRetryInterval, this.httpParameters.IsConnectionErrorRetry.ToString()));
				// Confirmation uses the same connection retry rules as GetDocument, except that
				// Skip is not checked.
				for (int errRetryCnt = 0; ; )
				{
					if (this.isTerminatedSession()) {break;}
					Logging.Debug(String.Format("      通信障害リトライ {0} 回目", errRetryCnt));

					this.clearResultVariables();

					this.confirmDocument();
					if (this.lastResultCode == Common.ResultCode.Success) {
						if (this.isTerminatedSession()) {break;}
						// Once the confirmation request has been sent, a failure in the response
						// leaves the return code at Warning rather than NeoError.
						this.ReturnCode = Common.ReturnCode.Warning;
						this.confirmDocumentResponse();
						// A "false" confirmation result comes back as Success with a Warn level,
						// so it also ends the retries.
						if (this.lastResultCode == Common.ResultCode.Success || this.lastErrorLevel == Common.ErrorLevel.Error || this.lastErrorLevel == Common.ErrorLevel.Fatal) {break;}
					}
					if (this.roleToRetry != RolesToRetry.TryNewRequest) {
						if (this.roleToRetry != RolesToRetry.ForCount || !this.httpParameters.IsConnectionErrorRetry || this.isTerminatedSession()) {break;}
						errRetryCnt++;
						if (this.httpParameters.ErrorRetryCount < errRetryCnt) {break;}
						this.sleepInterval(this.httpParameters.ErrorRetryInterval);
					}
				}

				// Records the protocol entry for this round; a non-Success result records an empty
				// one.
				this.setProtocol(this.File, this.lastResultCode);
				if (this.lastResultCode != Common.ResultCode.Success) {return;}

				Logging.Debug("  通信障害リトライ 完了");
			}
		}

		/// <summary>
		/// Fills the result protocol from currentParameter, or from the parameter whose File
		/// matches the argument. Item 3 is never set, and item 2 (the data file name) is left empty
		/// for dropped duplicates.
		/// </summary>
		private void setProtocol(String file, Common.ResultCode resultCode) {
			Logging.DebugBegan();

			ResultComProtocol protocol = new ResultComProtocol();

			// On any non-Success result an empty protocol is recorded and no parameter values are
			// copied.
			if (resultCode != Common.ResultCode.Success) { ResultData.SetResultProtocol(protocol); return; }

			if (this.currentParameter != null) {
				protocol.Items[0]= this.currentParameter.FormatType;
				protocol.Items[1]= this.currentParameter.DocumentType;
				if (!this.isMessageIdDoubly) { protocol.Items[2]= this.currentParameter.ReceiveDataFileName; }
				protocol.Items[4]= this.continuousReceiveCount.ToString();
				protocol.Items[5]= this.IsRetry.ToString();
				protocol.Items[6]= this.IsNoReceiveFile.ToString();
				protocol.Items[7]= this.IsMakeZeroByteFile.ToString();
				protocol.Items[8]= this.ZeroByteFileName;
				protocol.Items[9]= this.ReceiveInformationFileName;
			} else {
				// Used when no document matched a parameter; the first parameter with a matching
				// File supplies the values.
				for (int count=0; count < this.parameters.Count; count++) {
					if (file.Equals(this.parameters[count].File)) {
						protocol.Items[0]= this.parameters[count].FormatType;
						protocol.Items[1]= this.parameters[count].DocumentType;
						if (!this.isMessageIdDoubly) { protocol.Items[2]= this.parameters[count].ReceiveDataFileName; }
						protocol.Items[4]= this.continuousReceiveCount.ToString();
						protocol.Items[5]= this.IsRetry.ToString();
						protocol.Items[6]= this.IsNoReceiveFile.ToString();
						protocol.Items[7]= this.IsMakeZeroByteFile.ToString();
						protocol.Items[8]= this.ZeroByteFileName;
						protocol.Items[9]= this.ReceiveInformationFileName;
						break;
					}
				}
			}
			ResultData.SetResultProtocol(protocol);
		}

		/// <summary>
		/// <para lang="ja">連係モジュールにメソッドを発行します。</para>
		/// </summary>
		protected void getDocument() {
			// Sends the GetDocument request; an empty request means template loading failed and
			// the result is already recorded.
			Logging.DebugBegan();
			String request = createGetDocumentMessage();
			if (request.Equals(String.Empty)) {
				return;
			}

			// Placeholders are filled as a string, and the request is then sent as UTF-8 bytes.
			Byte[] buffer = Encoding.UTF8 .GetBytes(request);
			net.WebRequest(SoapElements.GetDocument, buffer);
			if (net.LastResultCode != Common.ResultCode.Success) {
				// Copies the network layer's retry role so the loop in executeSoap can decide
				// between a new request, a counted retry or stopping.
				this.roleToRetry = net.RoleToRetry;
				putRequestLog(SoapElements.GetDocument);
				this.setResult(net.LastResultCode, net.LastResultMessage, net.LastErrorLevel, net.LastHttpStatus);
				setExecParent("20101710", new string[] { httpParameters.HostUrl });
				return;
			}
		}
		///<summary>
		/// <para lang="ja">連係モジュールからのレスポンスを受け取ります。</para>
		/// </summary>
		protected void getDocumentResponse() {
			Logging.DebugBegan();
			// The response body goes to the network layer's receive-data file rather than into
			// memory; parseGetDocumentResponse and writeReceiveFile both re-read that file.
			Response response = new Response(new FileInfo(net.GetReceiveDataFileName()));
			net.WebResponse(response);

			if (net.LastResultCode != Common.ResultCode.Success) {
				this.roleToRetry = net.RoleToRetry;
				putResponseLog(SoapElements.GetDocument, response);
				this.setResult(net.LastResultCode, net.LastResultMessage, net.LastErrorLevel, net.LastHttpStatus);
				setExecParent("20101720", new string[]{httpParameters.HostUrl});
				return;
			}
			try {
				this.parseGetDocumentResponse();
				// When the server has no document and nothing has been stored this session, an
				// error listing every parameter File is logged. For example, files A and B give
				// "A、B".
				if (lastErrorLevel == Common.ErrorLevel.Warn && this.receiveCount <= 0) {
					System.Text.StringBuilder sb = new StringBuilder();
					for (Int32 count = 0; count < this.parameters.Count; count++)
					{
						sb.Append(this.parameters[count].File);
						if (count < this.parameters.Count - 1) {sb.Append("、");}
					}
					this.putError("20101021", new string[]{sb.ToString()});
					sb = null;

				}
				// Stores the received message ID for later execute logging.
				executeMessageId = getMessageId;
			} catch (OutOfMemoryException omex) {
				this.putError("20101141", new string[] {this.getMessageId, this.getFormatType, this.getDocumentType, omex.Message});
				this.setResult(Common.ResultCode.Fatal, omex.Message, Common.ErrorLevel.Failure);
				Logging.DebugException(omex);
			} catch (Exception ex) {
				this.putError("20101015", new string[]{ex.Message});
				this.setResult(Common.ResultCode.Failure, "SOAP文書エラー", Common.ErrorLevel.Error);
				Logging.DebugException(ex);
			}
			// Any non-Success result also records the parent execute message with the host URL.
			if (lastResultCode == Common.ResultCode.Success) {return;}
			setExecParent("20101720", new string[]{httpParameters.HostUrl});
		}
		///<summary>
		/// <para lang="ja">連係モジュールに確認を行います。</para>
		/// </summary>
		protected void confirmDocument() {
			// Sends ConfirmDocument for the message ID held in getMessageId; this runs only after
			// the round's storage outcome has been settled.
			Logging.DebugBegan();
			String request = createConfirmDocumentMessage();
			if (request.Equals(String.Empty)) {return;}

			Byte[] buffer = Encoding.UTF8.GetBytes(request);
			net.WebRequest(SoapElements.ConfirmDocument, buffer);
			if (net.LastResultCode != Common.ResultCode.Success) {
				this.roleToRetry = net.RoleToRetry;
				putRequestLog(SoapElements.ConfirmDocument);
				this.setResult(net.LastResultCode, net.LastResultMessage, net.LastErrorLevel, net.LastHttpStatus);
				setExecChild("20101770", new string[] { httpParameters.HostUrl });
				setExecParent("20101770", new string[] { httpParameters.HostUrl });
				return;
			}
		}
		/// <summary>
		/// <para lang="ja">連係モジュールに確認を行います。 は受け付け側での管理である。</para>
		/// </summary>
		protected void confirmDocumentResponse() {
			Logging.DebugBegan();
			// Unlike GetDocument, the confirmation response is kept in memory, and its Body is
			// read below as a byte array.
			Response response = new Response();

			net.WebResponse(response);
			if (net.LastResultCode != Common.ResultCode.Success) {
				this.roleToRetry = net.RoleToRetry;
				putResponseLog(SoapElements.ConfirmDocument, response);
				this.setResult(net.LastResultCode, net.LastResultMessage, net.LastErrorLevel, net.LastHttpStatus);
				setExecChild("20101780", new string[] { httpParameters.HostUrl });
				setExecParent("20101780", new string[] { httpParameters.HostUrl });
				return;
			}

			XmlDocument root = new XmlDocument();
			// With no resolver, loading does not fetch external DTDs or entities referenced by the
			// response.
			root.XmlResolver = null;
			try {
				using (MemoryStream stream = new MemoryStream((Byte[])response.Body))
				{ root.Load(stream); }
				// Any load or parse exception becomes a Failure with the Error level, which ends
				// the confirmation retries.
				this.parseConfirmDocumentResponse(root);
			} catch (Exception ex) {
				this.putError("20101016", new string[]{ex.Message});
				this.setResult(Common.ResultCode.Failure, "SOAP文書エラー", Common.ErrorLevel.Error);
			}
			if (lastResultCode == Common.ResultCode.Success) {return;}
			setExecChild("20101780", new string[] { httpParameters.HostUrl });
			setExecParent("20101780", new string[] { httpParameters.HostUrl });
		}
		/// <summary>
		/// <para lang="ja">XML文書断片から要求文書をChildダウンロード要求文書を作成します。</para>
		/// </summary>
		/// <returns>
		/// <para lang="ja">XML文書断片</para>
		/// </returns>
		protected String createGetDocumentMessage() {
			// Builds the GetDocument request from an embedded template: the Document mode uses the
			// optional template that names a format and document type, and every other mode uses
			// the plain one.
			Logging.DebugBegan();
			String message = String.Empty;

			try {
				Stream stream = null;
				if (this.sendOrReceive.Equals(Common.SendOrReceive.Document)) {
					Logging.Debug("ビジネス文書指定受信のGetDocumentを作成します。");
					stream = Utility.GetSchemaStream(SOAP_TEMPLATES_RESOURCE, SOAP_GETDOCUMENT_OPTIONAL_RESOURCE);
				}
				else {
					Logging.Debug("受信のGetDocumentを作成します。");
					stream = Utility.GetSchemaStream(SOAP_TEMPLATES_RESOURCE, SOAP_GETDOCUMENT_RESOURCE);
				}

				// The template is decoded with the transmission encoding, although getDocument
				// sends the result as UTF-8.
				using (StreamReader sr = new StreamReader(stream, this.transmissionEncoding)) { message = sr.ReadToEnd(); }
			} catch (Exception ex) {
				this.setResult(Common.ResultCode.Error, ex.Message, Common.ErrorLevel.Error);
				Logging.DebugException(ex);
				return string.Empty;
			}

			// Plain string replacement: a placeholder missing from the template is skipped, and
			// one appearing twice is replaced everywhere.
			message = message.Replace("%FromId%", this.httpParameters.SelfUri);
			message = message.Replace("%ToId%", this.httpParameters.UserUri);
			// A new message ID is generated for each request, so a retried request carries a
			// different ID.
			message = message.Replace("%MessageId%",
				MessageIDFile.CreateMessageID(this.httpParameters.SelfUri, Common.SendOrReceive.Document, string.Empty));
			message = message.Replace("%receiverId%", this.httpParameters.SelfSpecification);
			// UTC time in yyyy-MM-ddTHH:mm:ss form, with no zone suffix.
			message = message.Replace("%MessageDateTime%", string.Format("{0:yyyy-MM-ddTHH:mm:ss}", DateTime.UtcNow));
			if (this.sendOrReceive.Equals(Common.SendOrReceive.Document)) {
				// The Document mode asks only for the types of the parameter at key 0; that key
				// must exist, or the lookup throws outside the try block.
				message = message.Replace("%OptionalFormatType%", this.parameters[0].FormatType);
				message = message.Replace("%OptionalDocumentType%", this.parameters[0].DocumentType);
			}
			return message;
		}
		///<summary>
		/// <para lang="ja">XML文書断片を応答文書からスタートし要求文書を取得します。</para>
		/// </summary>
		protected void parseGetDocumentResponse() {
			// Extracts the result, message ID, types, compression type and the presence of the
			// data element from the saved GetDocument response.
			Logging.DebugBegan();
			// Every field is cleared first so values from an earlier round cannot survive into a
			// response that lacks them.
			this.soapSoapFault = String.Empty;
			this.soapFaultFaultcode = String.Empty;
			this.soapFaultFaultstring = String.Empty;
			this.soapFaultDetail = String.Empty;
			this.getResult = String.Empty;
			this.getMessageId = String.Empty;
			this.getFormatType = String.Empty;
			this.getDocumentType = String.Empty;
			this.getData = String.Empty;
			this.getCompressType = String.Empty;

			String dataElementName = String.Empty;

			FileInfo _responseFile = new FileInfo(net.GetReceiveDataFileName());
			// XML文書をストリーム、テキストリーダーに置いて要素ごとに読み取り、文字列を取得する

			try {
				// A forward-only reader scans the file node by node, so the potentially large
				// base64 data is not loaded here; only the element name is recorded.
				using (FileStream stream = _responseFile.OpenRead())
				{
					using (XmlTextReader reader = new XmlTextReader(stream))
					{
						reader.XmlResolver = null;
						String prefix = String.Empty;
						String name = String.Empty;
						while (reader.Read())
						{
							prefix = reader.Prefix;
							name = reader.Name;
							// Strips the namespace prefix, so soap:messageId and messageId are
							// treated alike.
							if (!prefix.Equals(String.Empty)) {name = name.Replace(string.Format("{0}:", prefix), string.Empty);}
							Logging.Debug(String.Format("Scan element ? {0}:{1}", prefix, name));

							if (name.Equals("GetDocumentResult")) {
								getResult = reader.ReadString();
								Logging.Debug(String.Format("Has got {0}.", getResult));
							} else if (name.Equals("messageId")) {
								getMessageId = reader.ReadString();
								Logging.Debug(String.Format("Has got {0}.", getMessageId));
							} else if (name.Equals("formatType")) {
								getFormatType = reader.ReadString();
								Logging.Debug(String.Format("Has got {0}.", getFormatType));
							} else if (name.Equals("documentType")) {
								getDocumentType = reader.ReadString();
								Logging.Debug(String.Format("Has got {0}.", getDocumentType));
							} else if (name.Equals("compressType")) {
								getCompressType = reader.ReadString();
								Logging.Debug(String.Format("Has got {0}.", getCompressType));
							} else if (name.Equals("data")) {
								// Keeps the qualified name only as proof that the element exists;
								// writeReceiveFile reads the content later.
								dataElementName = reader.Name;
								Logging.Debug(String.Format("Has got {0}.", dataElementName));
							}
						}
					}
				}
			} catch (Exception) {
			}

			// Read errors are swallowed above, so a truncated file shows up here as a missing
			// GetDocumentResult.
			if (getResult == null || 0 >= getResult.Length) {
				this.putError("20101009", new String[]{"GetDocumentResult"});
				this.setResult(Common.ResultCode.Failure, String.Format("応答文書に {0} 要素がありません。","GetDocumentResult" ), Common.ErrorLevel.Error);
				return;
			} else if (!getResult.ToLower().Equals("true")) {
				this.setResult(Common.ResultCode.Warn, "送信する文書が無いことをサーバーから連絡されました。", Common.ErrorLevel.Warn);
				return;
			} else {
				// All four required elements are checked one by one, so each missing element gets
				// its own logged error.
				if (getMessageId == null || 0 >= getMessageId.Length) {
					this.putError("20101009", new String[]{"messageId"});
					this.setResult(Common.ResultCode.Failure, String.Format("応答文書に {0} 要素がありません。", "messageId"), Common.ErrorLevel.Error);
				}
				if (getFormatType == null || 0 >= getFormatType.Length) {
					this.putError("20101009", new String[]{"formatType"});
					this.setResult(Common.ResultCode.Failure, String.Format("応答文書に {0} 要素がありません。", "formatType"), Common.ErrorLevel.Error);
				}
				if (getDocumentType == null || 0 >= getDocumentType.Length) {
					this.putError("20101009", new String[]{"documentType"});
					this.setResult(Common.ResultCode.Failure, String.Format("応答文書に {0} 要素がありません。", "documentType"), Common.ErrorLevel.Error);
				}
				if (dataElementName == null || 0 >= dataElementName.Length) {
					this.putError("20101009", new String[]{"data"});
					this.setResult(Common.ResultCode.Failure, String.Format("応答文書に {0} 要素がありません。", "data"), Common.ErrorLevel.Error);
				}
			}
		}
		/// <summary>
		/// <para lang="ja">XML文書パーサ</para>
		/// </summary>
		/// <param name="reader">
		/// <para lang="ja">XML文書リーダ</para>
		/// </param>
		/// <param name="element">
		/// <para lang="ja">XML文書</para>
		/// </param>
		/// <returns>
		/// <para lang="ja">XML文書</para>
		/// </returns>
		private String getXmlReaderElementValue(XmlTextReader reader, String element) {
			// Expects the reader to be positioned on the named element; ReadStartElement throws
			// XmlException otherwise, and ReadEndElement requires the closing tag right after the
			// text.
			reader.ReadStartElement(element);
			String value = reader.ReadString();
			reader.ReadEndElement();
			return value;
		}
		/// <summary>
		/// <para lang="ja">XML文書断片を要求文書からスタートし確認文書を送信文書を作成します。</para>
		/// </summary>
		/// <returns>
		/// <para lang="ja">送信文書</para>
		/// </returns>
		protected String createConfirmDocumentMessage() {
			// Builds the ConfirmDocument request from its template for the message ID received in
			// this round.
			Logging.DebugBegan();
			String message;

			try {
				using (StreamReader sr = new StreamReader(Utility.GetSchemaStream(SOAP_TEMPLATES_RESOURCE, SOAP_CONFIRMDOCUMENT_RESOURCE), this.transmissionEncoding))
				{ message = sr.ReadToEnd(); }
			} catch (Exception ex) {
				this.setResult(Common.ResultCode.Error, ex.Message, Common.ErrorLevel.Error);
				Logging.DebugException(ex);
				return string.Empty;
			}

			message = message.Replace("%FromId%", this.httpParameters.SelfUri);
			message = message.Replace("%ToId%", this.httpParameters.UserUri);
			message = message.Replace("%MessageId%",
				MessageIDFile.CreateMessageID(this.httpParameters.SelfUri, Common.SendOrReceive.Document, string.Empty));
			message = message.Replace("%MessageDateTime%", string.Format("{0:yyyy-MM-ddTHH:mm:ss}", DateTime.UtcNow));
			// Without a message ID, the exact text <messageId>%messageId%</messageId> is replaced
			// by an empty element, so the template must contain it verbatim.
			if (this.getMessageId.Equals(string.Empty)) {
				message = message.Replace("<messageId>%messageId%</messageId>", "<messageId/>");
			} else {
				message = message.Replace("%messageId%", this.getMessageId);
			}
			// The partner's specification is the sender and this side's is the receiver, mirroring
			// how createGetDocumentMessage fills receiverId.
			message = message.Replace("%senderId%", this.httpParameters.UserSpecification);
			message = message.Replace("%receiverId%", this.httpParameters.SelfSpecification);
			return message;
		}
		/// <summary>
		/// <para lang="ja">XML文書断片を確認文書からスタートし送受信の結果を取得します。</para>
		/// </summary>
		/// <param name="document">
		/// <para lang="ja">確認断片</para>
		/// </param>
		protected void parseConfirmDocumentResponse(XmlDocument document) {
			// Turns the ConfirmDocument response into a result: a SOAP fault under HTTP 500,
			// otherwise the ConfirmDocumentResult flag.
			Logging.DebugBegan();
			this.soapSoapFault = String.Empty;
			this.soapFaultFaultcode = String.Empty;
			this.soapFaultFaultstring = String.Empty;
			this.confirmResult = String.Empty;

			// The status is compared as text, so "500" is the only value that takes the fault
			// path.
			if (net.LastHttpStatus.Equals(((Int32)HttpStatusCode.InternalServerError).ToString())) {
				// The unprefixed faultcode is tried first and soap:faultcode second; a null result
				// is treated as no fault element.
				this.soapSoapFault = this.parseDocumentElement(document, "faultcode");
				if (this.soapSoapFault != null) {
					this.soapFaultFaultcode = this.parseDocumentElement(document, "faultcode",  String.Empty);
					this.soapFaultFaultstring = this.parseDocumentElement(document, "faultstring",  String.Empty);
					this.soapFaultDetail = this.parseDocumentElement(document, "detail",  String.Empty);
					this.putError("20101019", new String[]{this.httpParameters.HostUrl, this.soapFaultFaultcode, this.soapFaultFaultstring, this.soapFaultDetail});
					// A SOAP fault is recorded as Fatal, which ends the confirmation retries
					// immediately.
					this.setResult(Common.ResultCode.Failure, this.soapFaultFaultstring, Common.ErrorLevel.Fatal);
					return;
				} else {
					this.soapSoapFault = this.parseDocumentElement(document, "soap:faultcode");
					if (this.soapSoapFault != null) {
						this.soapFaultFaultcode =this.parseDocumentElement(document, "soap:faultcode", String.Empty);
						this.soapFaultFaultstring =this.parseDocumentElement(document, "soap:faultstring", String.Empty);
						this.soapFaultDetail =this.parseDocumentElement(document, "soap:detail",  String.Empty);
						this.putError("20101019", new String[]{this.httpParameters.HostUrl, this.soapFaultFaultcode, this.soapFaultFaultstring, this.soapFaultDetail});
						this.setResult(Common.ResultCode.Failure, this.soapFaultFaultstring, Common.ErrorLevel.Fatal);
						return;
					}
				}
			} else {
				// Outside HTTP 500, an empty or missing result is a Failure with the Error level.
				this.confirmResult =this.parseDocumentElement(document, "ConfirmDocumentResult");
				if (this.confirmResult == null || 0 >= this.confirmResult.Length) {
					this.putError("20101013", new String[]{"ConfirmDocumentResult"});
					this.setResult(Common.ResultCode.Failure, String.Format("応答文書に {0} 要素がありません。", "ConfirmDocumentResult"), Common.ErrorLevel.Error);
					return;
				} else if (!this.confirmResult.ToLower().Equals("true")) {
					// A result other than "true" keeps Success but sets the Warn level, so the
					// round still counts as confirmed.
					this.setResult(Common.ResultCode.Success, "確認処理で問題が発生したことをサーバーから連絡されました。", Common.ErrorLevel.Warn);
					return;
				}
			}
		}
		/// <summary>
		/// <para lang="ja">応答文書の文書の種類と書式の種類が、要求文書の送信した文書の種類と書式に該当するか検証します。</para>
		/// </summary>
		/// <remarks>
		/// <para lang="ja">応答文書に含まれている文書の種類と書式の種類が要求文書と同じか検証します。</para>
		/// <para lang="ja">送信文書種類、文書書式、送受信のパラメータを設定している受信パラメータを、これから</para>
		/// <para lang="ja">受信する文書のものとして保持します。</para>
		/// <para lang="ja">送受信のパラメータを設定している受信パラメータを見ています。</para>
		/// </remarks>
		protected bool isCorrectReceiveData() {
			// Picks the first parameter, in key order, whose trimmed format and document type
			// equal the received values exactly. The received values are not trimmed.
			Logging.DebugBegan();

			// 受信した文書形式の書式、種類と同じものがあるか確認する
			this.currentParameter = null;
			foreach (ReceiveDocumentParameters param in this.parameters.Values) {
				if (param.FormatType.Trim().Equals(this.getFormatType)
					&& param.DocumentType.Trim().Equals(this.getDocumentType))
				{
					this.currentParameter = param;
					break;
				}
			}
			// With no match, the error message differs between the Document mode and other modes,
			// and the round is failed with the Error level.
			if (this.currentParameter == null) {
				if (this.sendOrReceive.Equals(Common.SendOrReceive.Document)) {
					this.putError("20101139", new string[]{ this.getMessageId, this.getFormatType, this.getDocumentType });
				} else {
					this.putError("20101134", new string[]{ this.getMessageId, this.getFormatType, this.getDocumentType });
				}
				this.setResult(Common.ResultCode.Failure, String.Format("応答文書 {0} {1} は要求文書ではありません。", this.getFormatType, this.getDocumentType), Common.ErrorLevel.Error);
				this.setExecParent("20101763", new string[]{this.httpParameters.HostUrl});
				this.setExecChild("20101763", new string[]{this.httpParameters.HostUrl});
				return false;
			}
			return true;
		}

		/// <summary>
		/// <para lang="ja">受信したメッセージIDのファイルを読み込み確認します。</para>
		/// </summary>
		/// <returns>
		/// <para lang="ja">受信が重複している場合は、<c>true</c>を受信に問題がない場合は、<c>false</c>を返します。</para>
		/// </returns>
		protected bool isDoublyReceived() {
			// Returns true when the document must not be stored: either a dropped duplicate or a
			// failure in the message ID store.
			Logging.DebugBegan();

			// Reset for every document, because setProtocol and the success logging read it for
			// the current round.
			isMessageIdDoubly = false;
			MessageIDFile.MessageIdState messageIdState = messageIdFile.FindMessageId(this.getMessageId);
			if (MessageIDFile.MessageIdState.NotFound == messageIdState) {
				// Set once a new message ID has been seen and never cleared, so IsEndedNormally
				// treats the whole session as having received fresh documents.
				if (!this.isNotMessageIdDoubly) {this.isNotMessageIdDoubly = true;}
				return false;
			} else if (MessageIDFile.MessageIdState.AdditionFailure == messageIdState){
				// A message ID store failure is Fatal and returns true, so nothing is written and
				// the round fails afterwards.
				this.setResult(Common.ResultCode.Fatal, "メッセージIDの保存に失敗しました。", Common.ErrorLevel.SystemError);
				return true;
			} else {
				this.putWarn("20101133", new string[]{ this.getMessageId, this.getFormatType, this.getDocumentType });
				// A known ID is always warned about, but when the parameter keeps duplicates it
				// returns false and the document is stored again.
				if (!this.currentParameter.IsDeleteDuplicated) {return false;}
				this.isMessageIdDoubly = true;
			}

			return true;
		}
		/// <summary>
		/// <para lang="ja">ファイル受信処理を開始前に、振分先の同一名のファイルを削除します。</para>
		/// </summary>
		/// <param name="file">
		/// <para lang="ja">ファイル情報</para>
		/// </param>
		protected void deleteFiles(ExtendedFileInfo file) {
			// Removes the numbered variants first and then the plain target. Any failure is
			// critical and stops the storage steps that follow.
			Logging.DebugBegan();
			try {
				file.DeleteNumberedFiles();
				file.Delete();
			} catch (Exception ex){
				this.setResult(Common.ResultCode.Failure, ex.Message, Common.ErrorLevel.Critical);
				this.setExecParent("20101763", new string[]{this.httpParameters.HostUrl});
				this.setExecChild("20101763",new string[]{this.httpParameters.HostUrl});
			}

		}
		/// <summary>
		/// <para lang="ja">応じ設文書の&lt;GetDocumentResponse&gt; 要素から受信データを取得しファイルに書き込みます。</para>
		/// </summary>
		/// <param name="file">
		/// <para lang="ja">書き込み情報</para>
		/// </param>
		protected void writeReceiveFile(ExtendedFileInfo file) {
			// Decodes the base64 content of the data element from the saved response into the
			// target file or, when IsDecompress is No, into a temporary file that Decompress then
			// turns into the target.
			Logging.DebugBegan();
			try {
				// Creates the target folder if needed; failing to create it is critical and stops
				// before any file is opened.
				if (!file.GetFileInfo.Directory.Exists) {
					Directory.CreateDirectory(file.GetFileInfo.DirectoryName);
				}
			} catch (Exception ex) {
				this.putError("20101130", new string[]{ex.Message});
				this.setResult(Common.ResultCode.Error, ex.Message, Common.ErrorLevel.Critical);
				this.setExecParent("20101763", new string[]{this.httpParameters.HostUrl});
				this.setExecChild("20101763",new string[]{this.httpParameters.HostUrl});
				return;
			}

			// 格納するテンポラリにパスを用意する
			string storing = string.Empty;

			// MakeReceiveFileMode.Normal
			if (currentParameter.MakeReceiveFileMode == Common.MakeReceiveFileMode.Normal) {
				storing = currentParameter.ReceiveDataFileName;
			} else {
				storing = file.SequentialFullName;
			}

			// IsDecompress.NO
			String decompressedFileName = String.Empty;
			// The final target is kept in decompressedFileName, and the data first lands in
			// eFileInfo's temporary file.
			if (this.IsDecompress == Common.IsDecompress.No) {
				decompressedFileName = storing;
				storing = file.TempFileName;
			}

			try {
				// FileMode.Create truncates an existing file, so a rerun never appends to old
				// content.
				using (FileStream   writer = new FileStream(storing, FileMode.Create))
				{
					String prefix = String.Empty;
					String prefixName = String.Empty;

					using (FileStream stream = new FileStream(net.GetReceiveDataFileName(),
						FileMode.Open,FileAccess.Read))
					{
						using (XmlTextReader reader = new XmlTextReader(stream))
						{
							reader.XmlResolver = null;
							// Skips to the first element whose local name is data and keeps its
							// qualified name as the loop condition. If no such element exists, the
							// reader ends at end of file and an empty file is written.
							while (reader.Read())
							{
								prefix = reader.Prefix;
								prefixName = reader.Name;
								if (!prefix.Equals(String.Empty)) {prefixName = prefixName.Replace(string.Format("{0}:", prefix), string.Empty);}
								Logging.Debug(String.Format("Scan element ? {0}:{1}", prefix, prefixName));
								if (prefixName.Equals("data")) {
									prefixName = reader.Name;
									break;
								} else {
									prefixName = String.Empty;
								}
							}
							byte[] buffer = new byte[IO_BUFFER];
							int length = 0;
							do
							{
								if (isTerminatedSession()) {break;}
								// Decodes in 8192-byte chunks. For 20000 decoded bytes the reads
								// return 8192, 8192, 3616 and then 0, which ends the loop.
								length = reader.ReadBase64(buffer, 0, buffer.Length);
								if (0 >= length) {
									break;
								}
								writer.Write(buffer, 0, length);
							} while (reader.Name.Equals(prefixName));
						}
					}
				}
			} catch (OutOfMemoryException omex) {
				this.putError("20101141", new string[] {this.getMessageId, this.getFormatType, this.getDocumentType, omex.Message});
				this.setResult(Common.ResultCode.Fatal, omex.Message, Common.ErrorLevel.Failure);
				this.setExecParent("20101763", new string[]{this.httpParameters.HostUrl});
				this.setExecChild("20101763", new string[]{this.httpParameters.HostUrl});
				Logging.DebugException(omex);
			} catch (Exception ex) {
				this.putError("20101130", new string[]{ex.Message});
				this.setResult(Common.ResultCode.Fatal, ex.Message, Common.ErrorLevel.Failure);
				this.setExecParent("20101763", new string[]{this.httpParameters.HostUrl});
				this.setExecChild("20101763", new string[]{this.httpParameters.HostUrl});
				Logging.DebugException(ex);
			}

			// IsDecompress.NO
			if (this.IsDecompress == Common.IsDecompress.No
			    && !this.Decompress(storing, decompressedFileName)) {
				this.setResult(Common.ResultCode.DecompressError, "Decompress Error", Common.ErrorLevel.Critical);
				this.setExecParent("20101764", new string[]{this.httpParameters.HostUrl});
				this.setExecChild("20101764", new string[]{this.httpParameters.HostUrl});
			}
		}

		/// <summary>
		/// <para lang="ja">圧縮ファイルを解凍します。</para>
		/// </summary>
		/// <param name="inFilePath">
		/// <para lang="ja">圧縮されたファイル名</para>
		/// </param>
		/// <param name="outFilePath">
		/// <para lang="ja">解凍されたファイル名</para>
		/// </param>
		/// <returns>
		/// <para lang="ja">解凍に成功した場合は、<c>true</c>を解凍に問題がある場合は、<c>false</c>を返します。</para>
		/// </returns>
		private bool Decompress(string inFilePath, string outFilePath)
		{
			// Turns the temporary file into outFilePath: a zip (by compress type) is expanded by
			// an external tool, and anything else is copied unchanged. Temporary copies are
			// removed on every path.
			Logging.DebugBegan();
			bool ret = false;

			String fileName = Path.GetFileName(inFilePath);
			String neoRoot = Common.GetNeoRoot();
			String zipFolderPath = Path.Combine(Path.Combine(neoRoot, "Temp"), "Zip");
			// Dots become underscores before the .zip extension is added. For example, abc.tmp
			// becomes Temp\Zip\abc_tmp.zip under the Neo root.
			fileName = fileName.Replace(".", "_");
			string copyZipFilePath = string.Format("{0}\\{1}.zip", zipFolderPath, fileName);

			string unzipFilePath = string.Empty;

			if (!isTerminatedSession()) {
				// Only the compress type equal to Index.MimeTypeOfZip is expanded; every other
				// value, including an empty one, goes to the plain copy below.
				if (this.getCompressType.Equals(Index.MimeTypeOfZip)) {
					Logging.Debug("application/zip <yes>");

					//保存するZippedファイル名を生成する

					unzipFilePath =
						Path.Combine(
							zipFolderPath,
							System.DateTime.Now.ToString("yyyyMMddHHmmssfff"));

					Logging.Debug(string.Format("Decompress FileName <{0}>.", unzipFilePath));

					bool isUnzipped = false;
					try {
						// An earlier copy with the same name is deleted first because File.Copy
						// does not overwrite.
						if (System.IO.File.Exists(copyZipFilePath)) {System.IO.File.Delete(copyZipFilePath);}
						System.IO.File.Copy(inFilePath, copyZipFilePath);
						Logging.Debug(string.Format("Received file named '{0}' has been copied '{1}'.", inFilePath, copyZipFilePath));
						Logging.Debug(string.Format("Is {0} exists? {1}.", copyZipFilePath, System.IO.File.Exists(copyZipFilePath) ? "Yes" : "No"));

						if (!isTerminatedSession()) {
							string zipPath = string.Format(
								"{0}\\{1}",
								Common.GetNeoRoot(),
								Index.ZipAssembly);

							if (!System.IO.File.Exists(zipPath))
							{
								// If the unzip tool is missing, the error is logged and isUnzipped
								// stays false, so the method returns false.
								this.putError("10000013", new string[] { zipPath, String.Empty});
							}
							else
							{
								String unzipArgs =
									string.Format(
										Index.UnzippingArgumentsFormat,
										unzipFilePath,
										copyZipFilePath);
								// Utility holds the process between calls, so GetProcessStartInfo
								// must come before ExecuteProcess, and GetProcess then refers to
								// that run.
								Utility.GetProcessStartInfo(zipPath, unzipArgs);

								Logging.Debug("Do unzipping.");
								Utility.ExecuteProcess();
								// Polls once a second. A terminated session or an unresponsive
								// tool requests an abort, but only an exited process or a
								// terminated session ends the loop.
								while (true)
								{
									if (isTerminatedSession()) {
										Utility.RequestAbort();
										break;
									}
									Utility.GetProcess().WaitForExit(1000);
									if (Utility.GetProcess().HasExited) {break;}
									if (!Common.IsResponding(Utility.GetProcess()))
									{
										Utility.RequestAbort();
									}
								}
								if (!isTerminatedSession()) {
									// An exit code of 0 moves the expanded file onto outFilePath,
									// replacing any existing file; any other code is logged as a
									// failure.
									int exitCode = Utility.GetProcess().ExitCode;
									if (exitCode == 0) {
										try {
											if (System.IO.File.Exists(outFilePath)) {System.IO.File.Delete(outFilePath);}
											System.IO.File.Move(unzipFilePath, outFilePath);

											Logging.Debug("unzip Finished!!");
											isUnzipped = true;
										} catch (Exception ex) {
											this.putError("20101602", new string[]{inFilePath, ex.Message});
											Logging.DebugException(ex);
										}
									} else {
										this.putError("20101602", new string[]{inFilePath, Utility.GetProcess().ExitCode.ToString()});
										Logging.Debug(string.Format("unzip Error!! ExitCode = {0} ", exitCode));
									}
								}
							}
						}
					} catch (Exception ex) {
						this.putError("20101602", new string[]{inFilePath, ex.Message});
						Logging.DebugException(ex);
					}

					if (isUnzipped) {
						putInfo("20101601", new string[]{inFilePath});
						ret = true;
					}
				} else {
					Logging.Debug("application/zip <no>");
					// A non-zip payload is copied as is, replacing any existing target.
					try {
						if (System.IO.File.Exists(outFilePath)) {System.IO.File.Delete(outFilePath);}
						System.IO.File.Copy(inFilePath, outFilePath);
						ret = true;
					} catch (Exception ex) {
						this.putError("20101602", new string[]{inFilePath, ex.Message});
						Logging.DebugException(ex);
					}
				}
			}

			// The zip copy and the expanded output are deleted whether or not the expansion
			// succeeded.
			if (System.IO.File.Exists(copyZipFilePath)){ System.IO.File.Delete(copyZipFilePath); } //Zipファイルを削除する。

			if (System.IO.File.Exists(unzipFilePath)) { System.IO.File.Delete(unzipFilePath); }

			return ret;
		}

		/// <summary>
		/// <para lang="ja">正常に終了した受信文書のバックアップを行います。</para>
		/// </summary>
		/// <param name="eFileInfo">
		/// <para lang="ja">書き込み情報</para>
		/// </param>
		protected void backupReceiveFile(ExtendedFileInfo eFileInfo) {
			// Copies the stored document to the backup location chosen by BackupFileNameType: a
			// fixed name, or a name built from folder, mode, user, file and extension, or from the
			// data file name and extension.
			Logging.DebugBegan();
			try {
				Helper jxHelper = new Helper(this.SucceedingLog);
				jxHelper.Protocol = this.PROTOCOL;
				jxHelper.User = this.user;
				jxHelper.File = this.file;
				jxHelper.DataFiles = this.TransmissionDataFiles;

				Logging.Debug(string.Format("BackupFileNameType <{0}>", currentParameter.BackupFileNameType));
				String filePath = string.Empty;
				// With IsDecompress No the backup source is the temporary file holding the
				// received data; otherwise it is the stored path in the BackupFile column.
				if (this.IsDecompress == Common.IsDecompress.No) {
					filePath = eFileInfo.TempFileName;
				} else {
					filePath = ((string)receiveInformationData.Rows[0][Common.ReceiveInformationDatColumns.BackupFile.ToString()]);
				}
				// A BackupFileNameType other than these three makes no backup and reports no
				// error.
				if (currentParameter.BackupFileNameType == Common.BackupFileNameType.Normal){
					jxHelper.Backup(filePath, currentParameter.BackupFileName);
				} else if (Common.BackupFileNameType.OldStyle == currentParameter.BackupFileNameType) {
					jxHelper.Backup(filePath,
					                           currentParameter.SaveFolderName,
					                           sendOrReceive,
					                           user,
					                           currentParameter.File,
					                           currentParameter.Extension
					                          );
				} else if (Common.BackupFileNameType.NewStyle == currentParameter.BackupFileNameType) {
					jxHelper.Backup(filePath,
					                           currentParameter.ReceiveDataFileName,
					                           currentParameter.Extension
					                          );
				}

			} catch (Exception ex) {
				string backupTempFileName = string.Empty;
				try
				{
					// On a backup failure, the file named in the BackupFile column is deleted;
					// updateReceiveInformationDataReceiving set that column to the stored target
					// path.
					backupTempFileName = ((string)receiveInformationData.Rows[0][Common.ReceiveInformationDatColumns.BackupFile.ToString()]);
					if (System.IO.File.Exists(backupTempFileName)) { System.IO.File.Delete(backupTempFileName); }
				}
				catch (Exception dx)
				{
					this.putError("20101124", new string[] { dx.Message });
					Logging.DebugException(dx);
				}
				// BackupError with the Critical level makes executeSoap set ReturnCode to Warn and
				// skip the information line and message ID.
				this.setResult(Common.ResultCode.BackupError, ex.Message, Common.ErrorLevel.Critical);
				this.setExecParent("20101765", new string[]{this.httpParameters.HostUrl});
				this.setExecChild("20101765",new string[]{this.httpParameters.HostUrl});
				Logging.DebugException(ex);
			}
		}
		/// <summary>
		/// <para lang="ja">正常に処理できた受信文書のメッセージIDを保存します。</para>
		/// </summary>
		protected void saveMessageId() {
			// Records the message ID so a later receive of the same document is detected by
			// isDoublyReceived; a write failure is Fatal.
			Logging.DebugBegan();
			try {
				messageIdFile.Write(getMessageId);
			} catch (Exception ex) {
				this.putError("20101131", new string[]{ex.Message});
				this.setResult(Common.ResultCode.Fatal, ex.Message, Common.ErrorLevel.Critical);
				this.setExecParent("20101763", new string[]{this.httpParameters.HostUrl});
				this.setExecChild("20101763", new string[]{httpParameters.HostUrl});
				Logging.DebugException(ex);
			}
		}
		/// <summary>
		/// <para lang="ja">この時点で文書を受信した場合に受信情報ファイルに書く文字列を初期化する</para>
		/// </summary>
		protected void createReceiveInformationData() {
			// Adds one row for the coming document, filled with partner and endpoint values known
			// before the request is sent.
			Logging.DebugBegan();
			if (null == this.receiveInformationData) {
				this.receiveInformationData = new System.Data.DataTable();
				// The columns follow the enum's declaration order and are all strings.
				// writeReceiveInformation relies on this order, because the column-switch keys are
				// positions.
				foreach (string column in Enum.GetNames(typeof(Common.ReceiveInformationDatColumns)))
				{
					this.receiveInformationData.Columns.Add(new DataColumn(column, Type.GetType("System.String")));
				}
			}

			DataRow newRow = this.receiveInformationData.NewRow();
			newRow[Common.ReceiveInformationDatColumns.Partner.ToString()] = this.user;
			newRow[Common.ReceiveInformationDatColumns.File.ToString()] = this.FileName;
			newRow[Common.ReceiveInformationDatColumns.SendOrReceive.ToString()] = this.sendOrReceive.ToString();
			// The Self columns receive the partner's (User) values and the Partner columns receive
			// this side's (Self) values.
			newRow[Common.ReceiveInformationDatColumns.SelfSpecification.ToString()] = this.httpParameters.UserSpecification;
			newRow[Common.ReceiveInformationDatColumns.SelfUri.ToString()] = this.httpParameters.UserUri;
			newRow[Common.ReceiveInformationDatColumns.PartnerSpecification.ToString()] = this.httpParameters.SelfSpecification;
			newRow[Common.ReceiveInformationDatColumns.PartnerUri.ToString()] = this.httpParameters.SelfUri;

			this.receiveInformationData.Rows.Add(newRow);
		}
		/// <summary>
		/// <para lang="ja">情報ファイルに格納するための文書受信情報文字列のファイル名の項目を更新します。</para>
		/// </summary>
		/// <param name="file">
		/// <para lang="ja">ファイル情報</para>
		/// </param>
		protected void updateReceiveInformationDataReceiving(ExtendedFileInfo file) {
			// Fills the document-specific columns of row 0 once the received document has been
			// matched to currentParameter.
			Logging.DebugBegan();
			DataRow row = this.receiveInformationData.Rows[0];
			string storing = string.Empty;
			if (currentParameter.MakeReceiveFileMode == Common.MakeReceiveFileMode.Normal) {
				storing = currentParameter.ReceiveDataFileName;
			} else {
				storing = file.SequentialFullName;
			}
			
			row.BeginEdit();
			Common.ReceiveInformationDatColumns CComunn = Common.ReceiveInformationDatColumns.BackupFile;
			// The BackupFile column holds the storage path, which is the same rule as in
			// writeReceiveFile; backupReceiveFile reads it back from here.
			row[CComunn.ToString()] = storing;
			CComunn = Common.ReceiveInformationDatColumns.File;
			row[CComunn.ToString()] = currentParameter.File;
			CComunn = Common.ReceiveInformationDatColumns.Format;
			row[CComunn.ToString()] = getFormatType;
			CComunn = Common.ReceiveInformationDatColumns.DocumentType;
			row[CComunn.ToString()] = getDocumentType;
			CComunn = Common.ReceiveInformationDatColumns.LastTransmissionDate;
			// Local time in yyyyMMddTHHmmss form, with no separators.
			row[CComunn.ToString()] = DateTime.Now.ToString("yyyyMMddTHHmmss");
			CComunn = Common.ReceiveInformationDatColumns.JxMessageID;
			row[CComunn.ToString()] = getMessageId;
			CComunn = Common.ReceiveInformationDatColumns.IsMessageIDDoubly;
			row[CComunn.ToString()] = isMessageIdDoubly.ToString();
			CComunn = Common.ReceiveInformationDatColumns.Suffix;
			// The Suffix column stores the raw compress type from the response.
			row[CComunn.ToString()] = getCompressType;
			row.EndEdit();
		}
		/// <summary>
		/// <para lang="ja">文書受信の情報ファイルに組み立てた文字列を書きます。</para>
		/// </summary>
		protected void writeReceiveInformation() {
			// Appends the CSV line of row 0 to the per-parameter and session information files,
			// and, for the AFP starter, records the receipt in ReceiveInformation as well.
			Logging.DebugBegan();

			if (this.Starter.ToUpper().Equals(STARTER_TYPE_AFP)) {
				try {
					ReceiveInformation ReceiveInfo = new ReceiveInformation();
					// ReceiveInformation is read, updated and written back for the user, with the
					// first column of row 0 as the last argument.
					ReceiveInfo.Read(this.user);
					ReceiveInfo.SetReceived(
						this.user,
						this.currentParameter.File,
						sendOrReceive.ToString(),
						getFormatType,
						getDocumentType,
						getCompressType,
						(string)receiveInformationData.Rows[0].ItemArray[0]);
					ReceiveInfo.Write(this.user);
					ReceiveInfo.Dispose();
				} catch (Exception ex) {
					this.putError("20101131", new string[]{ex.Message});
					this.setResult(Common.ResultCode.Fatal, ex.Message, Common.ErrorLevel.Critical);
					setExecParent("20101763", new string[]{httpParameters.HostUrl});
					setExecChild("20101763", new string[]{httpParameters.HostUrl});
					// An AFP recording failure is Fatal and returns before any CSV line is
					// written.
					return;
				}
			}

			StringBuilder output = new System.Text.StringBuilder();
			
			// Each column is written quoted and followed by the separator unless its switch is
			// false. For example, switches {0:true, 2:false} over values a, b, c give "a","b",
			// before the trim below.
			for(Int32 count = 0;count <= receiveInformationData.Rows[0].ItemArray.Length - 1;count++){
				if (!this.receiveInformationReferenceColumns.ContainsKey(count) || this.receiveInformationReferenceColumns[count]) {
					output.Append(string.Format(
						"\"{0}\"{1}", (string)receiveInformationData.Rows[0][count], this.receiveInformationSeparator));
				}
			}
			// Each selected column is written with a trailing separator, so the last character is
			// dropped. This assumes a one-character separator and at least one column; column 0 is
			// always added as true, so at least one column is emitted.
			output.Remove(output.Length - 1, 1);
			// The per-parameter information file is written only in Receive mode; the session-wide
			// file below is written in every mode, except in Receive mode when it is the file just
			// written (Settings reads both names from the same receive element).
			bool isWrittenPerParameter = this.sendOrReceive == Common.SendOrReceive.Receive && !this.currentParameter.ReceiveInformationFileName.Equals(String.Empty);
			// Appended in the Shift_JIS encoding set on the field, creating the folder first; a
			// failure returns before the session-wide file is touched.
			if (isWrittenPerParameter) {
				try {
					FileInfo file = new FileInfo(this.currentParameter.ReceiveInformationFileName);
					if (!file.Directory.Exists) {file.Directory.Create();}
					using (StreamWriter writer = new StreamWriter(this.currentParameter.ReceiveInformationFileName, true, this.receiveInformationFileEncoding))
					{writer.WriteLine(output.ToString());}
				} catch (Exception ex) {
					this.putError("20101131", new string[]{ex.Message});
					this.setResult(Common.ResultCode.Fatal, ex.Message, Common.ErrorLevel.Critical);
					this.setExecParent("20101763", new string[]{this.httpParameters.HostUrl});
					this.setExecChild("20101763",new string[]{this.httpParameters.HostUrl});
					return;
				}
			}
			// The session-wide file gets the same line, appended the same way.
			if (!this.ReceiveInformationFileName.Equals(String.Empty)
				&& !(isWrittenPerParameter && this.ReceiveInformationFileName.Equals(this.currentParameter.ReceiveInformationFileName))) {
				try {
					FileInfo file = new FileInfo(this.ReceiveInformationFileName);
					if (!file.Directory.Exists) {file.Directory.Create();}
					using (StreamWriter writer = new StreamWriter(this.ReceiveInformationFileName, true, this.receiveInformationFileEncoding))
					{writer.WriteLine(output.ToString());}
				} catch (Exception ex) {
					this.putError("20101131", new string[]{ex.Message});
					this.setResult(Common.ResultCode.Fatal, ex.Message, Common.ErrorLevel.Critical);
					this.setExecParent("20101763", new string[]{this.httpParameters.HostUrl});
					this.setExecChild("20101763",new string[]{this.httpParameters.HostUrl});
				}
			}
		}
		/// <summary>
		/// <para lang="ja">受信情報をファイルに格納する際の区切り文字を取得します。</para>
		/// </summary>
		/// <returns>
		/// <para lang="ja">区切り文字</para>
		/// </returns>
		protected string getCsvSeparator() {
			// Reads the JXDelimiter system setting; a missing or empty value falls back to a
			// comma.
			Logging.DebugBegan();
			string separator = Common.GetSystemSettings("JXDelimiter");

			if (string.IsNullOrEmpty(separator))
			{
				separator = ",";
			}
			Logging.Debug(string.Format("区切り文字は「{0}」",separator));
			return separator;
		}
		/// <summary>
		/// <para lang="ja">情報ファイルに格納する受信文書の情報をCSVで出力する列定義を取得します。</para>
		/// </summary>
		/// <returns>
		/// <para lang="ja">列定義</para>
		/// </returns>
		protected SortedDictionary<int, bool> getCsvColumnsOutputDefinition() {
			// Builds the column switches: key 0 is always on. Each JXReceiveFileListItemN setting
			// with a boolean value sets the switch for position N-1.
			Logging.DebugBegan();
			try
			{
				System.Collections.Generic.SortedDictionary<int, bool> columns = new SortedDictionary<int, bool>();
				columns.Add(0, true);

				var xmlElements = Common.GetSystemSettingsElements(SEARCH_SETTINGS_JXRECEIVEFILELISTITEM);
				int key = 0;
				bool value = false;

				foreach (XElement element in xmlElements)
				{
					Logging.Debug(element.Attribute("name").Value + "--->" + element.Value);
					// The number after the prefix is parsed; a non-numeric suffix or a non-boolean
					// value is skipped. For example, JXReceiveFileListItem3 with false turns
					// column 2 off.
					if (int.TryParse(element.Attribute("name").Value.Substring(SEARCH_SETTINGS_JXRECEIVEFILELISTITEM.Length), out key)
						&& bool.TryParse(element.Value, out value))
					{
						// Adding a key that is already present throws, which ends in the catch
						// below and returns null.
						columns.Add(key - 1, value);
					}
				}
				return columns;
			}
			catch (Exception ex )
			{
				this.putError("20101131", new string[]{ex.Message});
				this.setResult(Common.ResultCode.Fatal, ex.Message, Common.ErrorLevel.SystemError);
				this.setExecParent("20101763", new string[]{this.httpParameters.HostUrl});
				this.setExecChild("20101763", new string[]{this.httpParameters.HostUrl});
				return null;
			}
		}
		/// <summary>
		/// <para lang="ja">0バイトファイルを作成します。</para>
		/// </summary>
		/// <remarks>
		/// <para lang="ja">ファイル受信ステーション上に文書が無く、0バイトファイル作成を行う場合に作成します。</para>
		/// </remarks>
		protected void MakeZeroByteFile() {
			// Creates ZeroByteFileName with no content, truncating an existing file, and creates
			// its folder first; a failure is Fatal.
			Logging.DebugBegan();
			try {
				FileInfo file = new FileInfo(this.ZeroByteFileName);
				if (!file.Directory.Exists) {
					file.Directory.Create();
				}
				StreamWriter writer = new StreamWriter(ZeroByteFileName, false);
				writer.Close();
			} catch (Exception ex) {
				Logging.DebugException(ex);
				this.putError("20101145", new string[]{ex.Message});
				this.setResult(Common.ResultCode.Fatal, ex.Message, Common.ErrorLevel.Critical);
				this.setExecParent("20101867", new string[]{this.httpParameters.HostUrl});
				this.setExecChild("20101867",new string[]{this.httpParameters.HostUrl});
			}
		}

		/// <summary>
		/// <para lang="ja">コマンド処理が終了したかどうかを判定します。</para>
		/// </summary>
		/// <returns>
		/// <para lang="ja">コマンド処理が終了した場合は、<c>true</c>を処理が引き続き行われている場合は、<c>false</c>を返します。</para>
		/// </returns>
		protected bool IsEndedNormally() {
			// Writes the parent result for the session and returns true when the session counts as
			// a normal end. executeSoapSession then forces Success.
			Logging.DebugBegan();

			bool isOntime = false;
			// Uses the parameter of the last round that matched, which can differ from the one
			// executeSoapSession took its flag from.
			bool isDeleteDuplicated = (currentParameter != null && currentParameter.IsDeleteDuplicated);

			// Skip and levels above Warn only log the outcome and return false.
			if (Common.ResultCode.Skip == this.lastResultCode) {
				this.putCancel();
				ResultData.SetResultComEndParent(this.User, this.SendOrReceive.ToString(), this.File, (int)this.lastResultCode, this.SucceedingLog.ExecuteDateTime);
			} else if (this.lastErrorLevel > Common.ErrorLevel.Warn) {
				this.putFailure(Logging.ExecuteAttributeType.ContinuousRecieveParent, this.executeMessageIdOfParent, this.executeMessagesOfParent);
				ResultData.SetResultComEndParent(this.User, this.SendOrReceive.ToString(), this.File, (int)this.lastResultCode, this.SucceedingLog.ExecuteDateTime);
			} else {
				if (0 < this.receiveCount) {
					// Documents were stored, and either a new message ID was seen, IsNoReceiveFile
					// is set, or duplicates are deleted: this is reported as success with the
					// count.
					if (this.isNotMessageIdDoubly || this.IsNoReceiveFile || isDeleteDuplicated) {
						this.setResult(Common.ResultCode.Success, String.Format("{0}件受信しました。", this.receiveCount), Common.ErrorLevel.None);
						this.putSuccess(Logging.ExecuteAttributeType.ContinuousRecieveParent, "20101760", new String[]{this.httpParameters.HostUrl, this.receiveCount.ToString()});
						ResultData.SetResultComEndParent(this.User, this.SendOrReceive.ToString(), this.File, (int)this.lastResultCode, this.SucceedingLog.ExecuteDateTime);
						if (this.lastResultCode == Common.ResultCode.Success) {isOntime = true;}
						return isOntime;
					}
					// 重複受信のファイルしか無い場合は、続く処理で正常として扱う
					isOntime = true;
				} else {
					// With nothing stored, a normal end requires both dropping duplicates and
					// IsNoReceiveFile.
					if (isDeleteDuplicated && IsNoReceiveFile) {
						isOntime = true;
					}
				}
				// With IsNoReceiveFile and duplicates kept, an empty mailbox is logged as success
				// and counts as a normal end.
				if (this.IsNoReceiveFile && !isDeleteDuplicated) {
					this.setResult(Common.ResultCode.Success, "サーバーに文書はありませんでした。", Common.ErrorLevel.None);
					this.putSuccess(Logging.ExecuteAttributeType.ContinuousRecieveParent, "20101730",
					                new String[]{this.httpParameters.HostUrl});
					ResultData.SetResultComEndParent(this.User, this.SendOrReceive.ToString(), this.File, (int)this.lastResultCode, this.SucceedingLog.ExecuteDateTime);
					if (this.lastResultCode == Common.ResultCode.Success) {isOntime = true;}
				} else {
					// Otherwise the ReturnCode chosen by executeSoapSession decides between a
					// success and a failure entry for the empty mailbox, and that code is what
					// goes into the result data.
					if (ReturnCode == Common.ReturnCode.Success) {
						this.setResult(Common.ResultCode.Success, "サーバーに文書はありませんでした。", Common.ErrorLevel.None);
						this.putSuccess(Logging.ExecuteAttributeType.ContinuousRecieveParent, "20101730",
						                new String[]{this.httpParameters.HostUrl});
					} else {
						this.setResult(Common.ResultCode.Warn, "サーバーに文書はありませんでした。", Common.ErrorLevel.Warn);
						this.putFailure(Logging.ExecuteAttributeType.ContinuousRecieveParent, "20101730",
						                new String[]{this.httpParameters.HostUrl});
					}
					ResultData.SetResultComEndParent(this.User, this.SendOrReceive.ToString(), this.File, (int)this.ReturnCode, this.SucceedingLog.ExecuteDateTime);
				}
			}
			return isOntime;
		}
	}
}
