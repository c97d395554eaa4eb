/*
 * Fetches the operation log for the current relation ID and appends it to the static verbose XML
 * as one section. Each entry is trimmed to five fields, and Log.Set adds this section before the
 * execution-history one.
 */
using System.Xml.Linq;

namespace Privano.Neo.JxClient.Components.CI
{
	/// <summary>
	/// 詳細出力項目:Operation
	/// </summary>
	public class Operation : Log
	{
		#region コンストラクタ

		/// <summary>
		/// Operationのインスタンスを初期化する
		/// </summary>
		/// <param name="instance">操作ログのインスタンス</param>
		public Operation(Logging instance)
			: base(instance)
		{
		}

		#endregion


		#region メソッド

		/// <summary>
		/// 操作ログをバインド
		/// </summary>
		/// <exception cref="System.Exception">その他すべての異常</exception>
		public override void Set()
		{
			Logging.DebugBegan();

			XDocument source = new Extraction(log).Get(3, log.RelationID, "OperationLog");

			XElement section = new XElement(source.Root.Name);
			section.Add(source.Root.Attributes());

			setFormatedElements(section, source.Root);

			// Adding to the shared root places this section after any sections already added.
			Verbose.outputXml.Root.Add(section);

			Logging.DebugFinishing();
		}

		#endregion
	}
}
