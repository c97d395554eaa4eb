/*
 * Builds the tree-pane entity from the index that a new DataAccess.Settings creates, with
 * getSchemaValidationMessages passed in as the callback for schema problems. Each problem is
 * appended to Errors and, while IsPutLog is true, logged under a message ID chosen by its
 * invalidation type. After the index is built, Edit copies the Settings' tree DataSet into
 * DsZgnTree.
 */
using System.Data;
using System.IO;
using Privano.Neo.Base.BusinessLogics;
using Privano.Neo.Base.BusinessLogics.Entities;
using Privano.Neo.Base.DataAccesses;
using Privano.Neo.Zgn.Biz.Entities;

namespace Privano.Neo.Zgn.Biz
{
    using Settings = Privano.Neo.Zgn.DataAccess.Settings;
    public class TreePane : BusinessLogic
    {
        #region ローカル変数

        private ErrorList _Errors;
        private DataSet _DsZgnTree;
        private bool _IsPutLog;

        #endregion

        #region プロパティ

        /// <summary>
        /// エラーリストを取得します。
        /// </summary>
        /// <value>エラーリスト</value>
        public ErrorList Errors
        {
            get { return _Errors; }
            // The setter discards its value, so Errors is read-only in effect; nothing here clears
            // the list, so it keeps growing across Edit calls.
            set { }
        }

        /// <summary>
        /// Zgnツリーリストを取得または設定します。
        /// </summary>
        /// <value>Zgnツリーリスト</value>
        public DataSet DsZgnTree
        {
            get { return _DsZgnTree; }
            set { _DsZgnTree = value; }
        }
        /// <summary>
        /// ログを出力するかどうかを取得または設定します。
        /// </summary>
        /// <value>ログを出力する場合はtrue、それ以外はfalse</value>
        public bool IsPutLog
        {
            get { return _IsPutLog; }
            set { _IsPutLog = value; }
        }
        #endregion

        #region コンストラクタ

        public TreePane()
        {
            _DsZgnTree = new DataSet();
            _Errors = new ErrorList();
            _IsPutLog = true;
        }
        #endregion

        #region メソッド

        /// <summary>
        /// スキーマ検証エラーの内容を取得します。
        /// </summary>
        /// <param name="type">無効の種類</param>
        /// <param name="line">行番号</param>
        /// <param name="position">列番号</param>
        /// <param name="elementName">エラー発生箇所</param>
        /// <param name="directoryName">ディレクトリ名</param>
        /// <param name="fileName">ファイル名</param>
        /// <param name="message">エラーメッセージ</param>
        protected override void getSchemaValidationMessages(InvalidationTypeValues type, int line, int position, string elementName, string directoryName, string fileName, string message)
        {
            // Any schema error turns isEntryCheck off for this instance, and nothing here turns it
            // back on.
            isEntryCheck = false;
            _Errors.Add(new ErrorInfo(position.ToString(), message, string.Empty, string.Empty, string.Empty,
                                                new string[] { elementName }));
            if (_IsPutLog)
            {
                // MalInformation logs 10206402 and every other type logs 10206013; both log the
                // file name without directory or extension, so "user1.xml" is logged as "user1".
                if (type == InvalidationTypeValues.MalInformation)
                {
                    putError("10206402", new string[] { Path.GetFileNameWithoutExtension(fileName), message });
                }
                else
                {
                    putError("10206013", new string[] { Path.GetFileNameWithoutExtension(fileName), message });
                }
            }
        }

        /// <summary>
        /// ツリー情報を編集します。
        /// </summary>
        /// <returns>Entity</returns>
        public override Entity Edit()
        {
            var setting = new DataAccess.Settings();
            var entity = new TreePaneEntity(setting.CreateIndex(getSchemaValidationMessages));
            // Read after CreateIndex so the DataSet holds what that call built; it replaces any
            // DataSet assigned earlier through DsZgnTree.
            _DsZgnTree = setting.DsZgnTree;
            return entity;
        }
        #endregion
    }
}
