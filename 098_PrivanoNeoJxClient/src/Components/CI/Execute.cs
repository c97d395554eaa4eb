/*
 * Fetches the execution-history log for the current relation ID and adds a copy of it to the
 * shared verbose XML document that Verbose.Show later prints, with each entry trimmed by
 * setFormatedElements.
 */
using System.Xml.Linq;
using static Privano.Neo.Common;

namespace Privano.Neo.JxClient.Components.CI
{
	/// <summary>
	/// 詳細出力項目:Execute
	/// </summary>
	public class Execute : Log
	{
		#region コンストラクタ

		/// <summary>
		/// Executeクラスのコンストラクタ
		/// </summary>
		/// <param name="instance">操作ログのインスタンス</param>
		public Execute(Logging instance)
			: base(instance)
		{
		}

		#endregion


		#region メソッド

		/// <summary>
		/// 実行履歴ログをバインド
		/// </summary>
		/// <exception cref="System.Exception">その他すべての異常</exception>
		public override void Set()
		{
			Logging.DebugBegan();

			XDocument source = new Extraction(log).Get(3, log.RelationID, "ExecuteLog");

			// The new section keeps only the source root's name and attributes; its children are
			// added as trimmed copies, not as the original elements.
			XElement section = new XElement(source.Root.Name);
			section.Add(source.Root.Attributes());

			setFormatedElements(section, source.Root);

			Verbose.outputXml.Root.Add(section);

			Logging.DebugFinishing();
		}

		#endregion
	}
}
