using System;

namespace Privano.Neo.Afp.Info {
	/// <summary>パラメータ情報機能実行時のエラーを捕捉</summary>
	public class AfpInfoException: Exception {
		/// <summary>戻りコード</summary>
		public ResultCodes ResultCode { get; protected set; }

		/// <summary>コンストラクタ</summary>
		public AfpInfoException(): base() {
			// With no code given, the result code stays None, as it does for every overload that
			// takes no code.
			ResultCode = ResultCodes.None;
		}
		/// <summary>コンストラクタ</summary>
		/// <param name="code">戻りコード</param>
		/// <param name="message">メッセージ</param>
		/// <param name="ex">InnerException</param>
		public AfpInfoException(ResultCodes code, string message, Exception ex): base(message, ex) {
			// Each overload that takes a code ends up here or in the two-argument constructor, so
			// ResultCode always holds the supplied code.
			ResultCode = code;
		}
		/// <summary>コンストラクタ</summary>
		/// <param name="code">戻りコード</param>
		/// <param name="message">メッセージ</param>
		public AfpInfoException(ResultCodes code, string message): base(message) {
			// Without an inner exception, InnerException stays null.
			ResultCode = code;
		}
		/// <summary>コンストラクタ</summary>
		/// <param name="code">戻りコード</param>
		public AfpInfoException(ResultCodes code): this(code, string.Empty) {
		}
		/// <summary>コンストラクタ</summary>
		/// <param name="message">メッセージ</param>
		public AfpInfoException(string message): this(ResultCodes.None, message) {
		}
		/// <summary>コンストラクタ</summary>
		/// <param name="code">戻りコード</param>
		/// <param name="ex">InnerException</param>
		public AfpInfoException(ResultCodes code, Exception ex): this(code, string.Empty, ex) {
		}
		/// <summary>コンストラクタ</summary>
		/// <param name="message">メッセージ</param>
		/// <param name="ex">InnerException</param>
		public AfpInfoException(string message, Exception ex): this(ResultCodes.None, message, ex) {
		}
		/// <summary>コンストラクタ</summary>
		/// <param name="ex">InnerException</param>
		public AfpInfoException(Exception ex): this(ResultCodes.None, string.Empty, ex) {
		}
	}
}
