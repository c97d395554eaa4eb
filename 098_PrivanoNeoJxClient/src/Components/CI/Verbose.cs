using System;
using System.IO;
using System.Text;
using System.Xml.Linq;

namespace Privano.Neo.JxClient.Components.CI
{
	/// <summary>
	/// 詳細出力する項目
	/// </summary>
	public class Verbose
	{
		#region フィールド

		// 出力情報型
		protected Type type;
		// 出力情報
		protected object print;

		// 出力情報フラグ
		static protected VerboseCandidates outputFlag;
		// 出力情報XML
		static protected XDocument outputXml;
		// 文字コード
		static protected Encoding encoding;

		#endregion

		#region メソッド

		/// <summary>
		/// 出力情報型を指定してインスタンスを初期化する
		/// </summary>
		/// <param name="typeObjectForPrint">出力情報型</param>
		public Verbose(Type typeObjectForPrint)
		{
			type = typeObjectForPrint;
			print = null;
		}

		/// <summary>
		/// XMLにオブジェクト数を格納する
		/// </summary>
		public virtual void Set()
		{
			// In this base class, print is always null after construction, so Set does nothing.
			if (print == null)
			{
				return;
			}
		}

		/// <summary>
		/// XMLを出力する
		/// </summary>
		public static void Show()
		{
			try
			{
				using (MemoryStream stream = new MemoryStream())
				{
					// The writer and reader share one stream. After Save, the position is reset to
					// 0 so the reader sees the whole document.
					using (StreamWriter writer = new StreamWriter(stream, encoding))
					{
						using (StreamReader reader = new StreamReader(stream, encoding))
						{
							outputXml.Save(writer);
							stream.Seek(0, SeekOrigin.Begin);
							Console.WriteLine(reader.ReadToEnd());
						}
					}
				}
			}
			catch (Exception exc)
			{
				Logging.DebugException(exc);
			}
		}

		/// <summary>
		/// XMLの初期化
		/// </summary>
		private static void initializeOutputXml()
		{
			// The declaration's encoding is the console output encoding captured at type
			// initialisation, matching the encoding used by Show.
			outputXml = new XDocument(new XDeclaration(Index.XVersion, encoding.BodyName, null));
			outputXml.Add(new XElement(Index.XRoot));
		}

		/// <summary>
		/// 静的変数の初期化
		/// </summary>
		private Verbose()
		{
			// This private constructor runs once, through the static field _this, and sets up the
			// shared encoding, flags and XML before any Verbose member is used.
			encoding = Console.OutputEncoding;
			outputFlag = VerboseCandidates.InitialValue;
			initializeOutputXml();
		}

		/// <summary>
		/// シングルトンのインスタンス本体
		/// </summary>
		private static Verbose _this = new Verbose();

		#endregion
	}

	/// <summary>
	/// 詳細出力する項目（フラグ）
	/// </summary>
	public enum VerboseCandidates
	{
		/// <summary>
		/// 詳細出力しない
		/// </summary>
		None = 1,
		/// <summary>
		/// 操作ログ
		/// </summary>
		Operation = 1 << 1,
		/// <summary>
		/// 実行履歴ログ
		/// </summary>
		Execute = 1 << 2,
		/// <summary>
		/// 送受信情報
		/// </summary>
		Receive = 1 << 4,
		/// <summary>
		/// 初期値（全てを表示する）
		/// </summary>
		InitialValue = 0x0000,
	}
}
