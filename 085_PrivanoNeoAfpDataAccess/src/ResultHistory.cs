/*
 * Appends the latest AFP run result to a cumulative history file. The constructor works out both
 * file paths under the Neo root and loads an embedded XSLT stylesheet. Write then transforms the
 * recent-result XML with that stylesheet and reads the existing history. It makes sure the history
 * starts with the XML declaration and an ApplicationFlows root opened with a version, strips the
 * closing root tag, appends the transformed entries and writes the closing tag back. A full disk
 * or any caught exception is reported through StaticData.PutError with the same message code, and
 * Write then returns false.
 */
using System;
using System.IO;
using System.Text;
using System.Xml;
using System.Xml.XPath;
using System.Xml.Xsl;

namespace Privano.Neo.Afp.DataAccess
{
    /// <summary>
    /// AFP結果履歴ファイル処理のアクセサクラスです。
    /// </summary>
    public class ResultHistory : IDisposable
    {
        #region private変数
        private readonly string _neoRoot;
        private readonly string _recentPath;
        private readonly string _historyPath;
        private readonly Common _cmn;
        /// <summary>
        /// The constructor replaces this initial empty stream with the embedded stylesheet, which
        /// is kept for the object's lifetime and rewound before each load in Write.
        /// </summary>
        private readonly Stream _xsl = new MemoryStream();
        /// <summary>
        /// The declaration line the history file starts with; Write also strips it from the
        /// transformed output so that the merged file keeps a single declaration.
        /// </summary>
        private readonly StringBuilder _xmlHeader = new StringBuilder();
        /// <summary>
        /// The closing root tag plus a newline; Write removes it from the old content and appends
        /// it again after the new entries.
        /// </summary>
        private readonly StringBuilder _footer = new StringBuilder();
        #endregion

        #region リソースの破棄
        /// <summary>
        /// デストラクタ
        /// </summary>
        ~ResultHistory()
        {
            Dispose();
        }

        /// <summary>
        /// リソースの破棄
        /// </summary>
        /// <remarks>
        /// ガーベージコレクションの呼び出しを抑止します。
        /// </remarks>
        public void Dispose()
        {
            Logging.DebugBegan();

            // Nothing is released here; Dispose only logs and suppresses finalization, so an
            // object that was disposed explicitly skips its finalizer.
            GC.SuppressFinalize(this);
        }
        #endregion

        #region コンストラクタ
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public ResultHistory()
        {
            _neoRoot = Common.GetNeoRoot();
            _xsl = Neo.Utility.GetStreamFromNamespaceResources("ResultHistory.xsl");
            _xsl.Seek(0, SeekOrigin.Begin);
            _recentPath = Path.Combine(_neoRoot, Path.Combine("Data", Path.Combine("Afp", "RecentResult.xml")));
            _historyPath = Path.Combine(_neoRoot, Path.Combine("History", Path.Combine("Afp", "ResultHistory.xml")));
            _cmn = Common.GetInstance();
            _xmlHeader.Append("<?xml version=\"").Append("1.0").Append("\" encoding=\"").Append("utf-8").Append("\" standalone=\"").Append("yes").Append("\"?>").Append(Environment.NewLine);
            _footer.Append("</").Append("ApplicationFlows").Append(">").Append(Environment.NewLine);
        }
        #endregion

        #region 結果履歴更新
        /// <summary>
        /// 結果履歴を更新します。
        /// </summary>
        /// <returns>結果履歴更新結果</returns>
        public bool Write()
        {
            Logging.DebugBegan();

            var result = false;
            // A flow name equal to the root element name ApplicationFlows is reported as an empty
            // flow in error messages.
            var flow = StaticData.ApplicationFlowName.Equals("ApplicationFlows") ? string.Empty : StaticData.ApplicationFlowName;

            // ディスク残容量が規定内
            if (_cmn.CheckDiskFull())
            {
                // When CheckDiskFull returns true, the method stops before any file is opened,
                // reports the disk-full message and returns false.
                StaticData.Log.RelationID = StaticData.RelationID;
                StaticData.PutError("20201596",
                    new string[] {flow, Resources.Messages.DiskFull});
                return result;
            }

            var transform = new XslCompiledTransform();

            try
            {
                // The embedded stream is shared across calls and XmlReader leaves it at its end,
                // so without this rewind a second Write would load from the end of the stream.
                _xsl.Seek(0, SeekOrigin.Begin);
                using (var reader = XmlReader.Create(_xsl))
                {
                    transform.Load(reader);
                }

                using (var stream = new MemoryStream())
                {
                    // Xslt変換
                    transform.Transform(new XPathDocument(_recentPath), null, stream);
                    // The transform leaves the output stream at its end, and rewinding lets the
                    // reader return all of it; a missing RecentResult.xml throws from
                    // XPathDocument and lands in the catch.
                    stream.Seek(0, SeekOrigin.Begin);

                    var appendHistory = new StringBuilder();

                    using (var reader = new StreamReader(stream))
                    {
                        appendHistory.Append(reader.ReadToEnd());
                    }

                    // ヘッダー文を生成
                    var headerText = new StringBuilder();
                    headerText.Append(_xmlHeader.ToString());
                    // Only the prefix up to the opening quote of Version is built here, so the
                    // check below matches an existing header whatever version value it carries.
                    headerText.Append("<").Append("ApplicationFlows").Append(" ").Append("Version").Append("=\"");

                    var writeHistory = new StringBuilder();

                    // ファイルオープン
                    using (var fileStream = new FileStream(_historyPath, FileMode.OpenOrCreate, FileAccess.ReadWrite,
                        FileShare.Read))
                    using (var reader = new StreamReader(fileStream, Encoding.UTF8))
                    {
                        var allHistory = new StringBuilder(reader.ReadToEnd());

                        // 履歴更新書き込み
                        if (allHistory.ToString().IndexOf(headerText.ToString()) == -1)
                        {
                            // Example: for a new, empty file the prefix is absent, so the current
                            // version, closing quote, bracket and newline are added and the whole
                            // header is inserted at position 0.
                            headerText.Append(Common.GetAfpResultHistoryVersion()).Append("\">").Append(Environment.NewLine);
                            allHistory.Insert(0, headerText.ToString());
                        }

                        var footerText = new StringBuilder();

                        // A footer written by this method ends with a newline; if the file lacks
                        // that form, the bare closing tag is removed instead.
                        if (allHistory.ToString().Contains(_footer.ToString()))
                        {
                            footerText.Append(_footer.ToString());
                        }
                        else
                        {
                            footerText.Append("</").Append("ApplicationFlows").Append(">");
                        }

                        // Replace removes every occurrence, leaving an open root element that the
                        // new entries extend.
                        writeHistory.Append(allHistory.Replace(footerText.ToString(), string.Empty).ToString());

                        // 履歴ファイルを更新
                        fileStream.Seek(0, SeekOrigin.Begin);

                        // Writing restarts at offset 0 and writes the rebuilt text over the old
                        // file contents.
                        using (var writer = new StreamWriter(fileStream, Encoding.UTF8))
                        {
                            // The transformed output's own declaration is removed, so only the one
                            // at the top of the file remains.
                            writeHistory.Append(appendHistory.Replace(_xmlHeader.ToString(), string.Empty).ToString()).Append(Environment.NewLine);
                            writeHistory.Append(_footer.ToString());
                            writer.Write(writeHistory.ToString());
                            // Closing the writer also closes the underlying FileStream, so the
                            // outer using blocks only dispose streams that are already closed.
                            writer.Close();
                        }
                    }
                }
                // The result becomes true only after the file is written; an exception while
                // loading, transforming, reading or writing skips this line.
                result = true;
            }
            catch (System.Exception e)
            {
                StaticData.Log.RelationID = StaticData.RelationID;
                StaticData.PutError("20201596",
                    new string[] {flow, e.Message});
            }

            return result;
        }
        #endregion
    }
}
