/*
 * Adds the send/receive information file to the verbose output, but only when the JX method is a
 * Receive. getPath picks the file for the receive kind. Set then copies the file line by line,
 * read as Shift_JIS, into a section of the shared verbose XML. Errors while opening or reading the
 * file are logged rather than thrown.
 */
using System;
using System.IO;
using System.Xml.Linq;
using static Privano.Neo.Common;

namespace Privano.Neo.JxClient.Components.CI
{
	/// <summary>
	/// 詳細出力項目:Receive
	/// </summary>
	public class ReceiveInformation : Verbose
	{
		#region フィールド

		/// <summary>
		/// JXメソッドのインスタンス
		/// </summary>
		protected JxMethod jx = null;

		#endregion


		#region メソッド

		/// <summary>
		/// 送受信情報の詳細出力のインスタンスを初期化する
		/// </summary>
		/// <param name="jxMethod">JXメソッドのインスタンス</param>
		public ReceiveInformation(JxMethod jxMethod)
			: base(typeof(FileInfo))
		{
			jx = jxMethod;
		}

		/// <summary>
		/// 送受信区分により送受信情報ファイルパス取得
		/// </summary>
		/// <param name="receive">送受信情報のClassオブジェクト</param>
		/// <returns>送受信情報ファイルパス</returns>
		protected string getPath(Receive receive)
		{
			Logging.DebugBegan();

			SendOrReceive sendOrReceive = receive.SendOrReceive;
			string path = string.Empty;

			// Any other SendOrReceive value leaves path empty, and Set then adds nothing at all.
			// The comparison branch needs at least one entry in Parameters.
			if (sendOrReceive == SendOrReceive.NewContinuousReceive)
			{
				//連続受信の場合は、JXメソッドの送受信情報ファイルのあとにスクリプト処理が実行されることはないため、
				//JXメソッドの送受信情報ファイルを詳細出力の送受信情報に出力する
				path = receive.ReceiveInformationFileName;
			}
			else if (sendOrReceive == SendOrReceive.OldContinuousComparisionReceive)
			{
				//JXメソッドの送受信情報ファイルのあとにスクリプト処理が行われてしまう為、
				//権限絞り込みに成功した場合のスクリプト処理の送受信情報ファイルを詳細出力の送受信情報に出力する
				path = receive.Parameters[0].ReceiveInformationFileName;
			}

			Logging.DebugFinishing();
			return path;
		}

		/// <summary>
		/// ファイルの内容を詳細出力する
		/// </summary>
		public override void Set()
		{
			Logging.DebugBegan();

			Receive receive = jx as Receive;
			if (receive == null)
			{
				return;
			}

			string filePath = getPath(receive);
			if (filePath.Equals(string.Empty))
			{
				return;
			}

			// The section is added before the file checks. A missing, empty or unopenable file
			// therefore still leaves an empty section in the output.
			Verbose.outputXml.Root.Add(new XElement(Index.XReceiveSection));

			FileInfo file = null;
			try
			{
				file = new FileInfo(filePath);
			}
			catch (Exception exc)
			{
				Logging.DebugException(exc);
			}

			if (file == null)
			{
				return;
			}
			if (file.Exists == false)
			{
				return;
			}
			if (file.Length <= 0)
			{
				return;
			}

			try
			{
				using (StreamReader reader = new StreamReader(file.FullName, System.Text.Encoding.GetEncoding("Shift_JIS")))
				{
					// Element returns the first section with this name, which is the one added
					// above unless an earlier section has the same name.
					XElement section = Verbose.outputXml.Root.Element(Index.XReceiveSection);
					while (!reader.EndOfStream)
					{
						// Each line becomes its own element; ReadLine strips the line endings.
						section.Add(new XElement(Index.XElement, reader.ReadLine()));
					}
				}
			}
			catch (Exception exc)
			{
				Logging.DebugException(exc);
			}

			Logging.DebugFinishing();
		}

		#endregion
	}
}
