/*
 * Base class for the two log sections of the verbose output. It holds the Logging instance whose
 * RelationID selects the records. Its Set builds the operation section first and the
 * execution-history section second, so they appear in that order under the shared root.
 */
using System.Linq;
using System.Xml.Linq;

namespace Privano.Neo.JxClient.Components.CI
{
	/// <summary>
	/// 詳細出力項目:Log
	/// </summary>
	public class Log : Verbose
	{
		#region フィールド

		/// <summary>
		/// 操作ログと実行履歴ログ
		/// </summary>
		protected Logging log;

		#endregion


		#region メソッド

		/// <summary>
		/// ログの詳細出力のインスタンスを初期化する
		/// </summary>
		/// <param name="instance">操作ログのインスタンス</param>
		public Log(Logging instance)
			: base(typeof(XDocument))
		{
			log = instance;
		}

		/// <summary>
		/// XMLを整形する
		/// </summary>
		/// <param name="section">詳細出力で出力する要素のセクション</param>
		/// <param name="source">通信ログのXML</param>
		protected void setFormatedElements(XElement section, XElement source)
		{
			// Copies each child of source with the same name and attributes, keeping only
			// LogDateTime, LogID, Status, Message and Guidance, in that order. A missing child
			// gives null, which XElement ignores; all other children are dropped.
			section.Add(
				from sourceElements in source.Elements()
				select new XElement(
					sourceElements.Name,
					sourceElements.Attributes(),
					sourceElements.Element("LogDateTime"),
					sourceElements.Element("LogID"),
					sourceElements.Element("Status"),
					sourceElements.Element("Message"),
					sourceElements.Element("Guidance")
				)
			);
		}

		/// <summary>
		/// ログをバインドする
		/// </summary>
		public override void Set()
		{
			Logging.DebugBegan();

			new Operation(log).Set();
			new Execute(log).Set();

			Logging.DebugFinishing();
		}

		#endregion
	}
}
