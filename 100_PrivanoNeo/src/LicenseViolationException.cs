using System;

namespace Privano.Neo
{
	/// <summary>
	/// ライセンス例外エラークラス
	/// </summary>
	[Serializable]
	public class LicenseViolationException : Exception
	{
		/// <summary>
        /// 結果コードプロパティ
        /// </summary>
		public int ResultCode { protected set; get; }
        /// <summary>
        /// ID
        /// </summary>
        public string Id { protected set; get; }

        /// <summary>
        /// ライセンス例外なしのコンストラクタ
        /// </summary>
		public LicenseViolationException() 
		{
			// ResultCode 0 is the default for every constructor that takes no result code.
			this.ResultCode = 0;
		}

		/// <summary>
        /// ライセンス例外のコンストラクタ
        /// </summary>
        /// <param name="ex">例外エラー</param>
		public LicenseViolationException(Exception ex) : base(ex.Message, ex)
		{
			this.ResultCode = 0;
		}

		/// <summary>
        /// ライセンス例外のコンストラクタ
        /// </summary>
        /// <param name="result">結果</param>
        /// <param name="id">ID</param>
        /// <param name="message">メッセージ</param>
		public LicenseViolationException(int result, string id, string message) : base(message)
		{
			this.ResultCode = result;
			this.Id = id;
		}

		/// <summary>
        /// ライセンス例外のコンストラクタ
        /// </summary>
        /// <param name="id">ID</param>
        /// <param name="message">メッセージ</param>
		public LicenseViolationException(string id, string message) : this(0, id, message) { }

		/// <summary>
        /// ライセンス例外のコンストラクタ
        /// </summary>
        /// <param name="message">メッセージ</param>
		public LicenseViolationException(string message) : this(0, string.Empty, message) { }
	}
}
