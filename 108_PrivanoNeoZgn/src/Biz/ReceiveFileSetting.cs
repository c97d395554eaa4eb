/*
 * Loads, validates, copies, deletes and saves the receive-side file definition entries in a
 * per-user settings XML document, and hands the results to screens as entities or error lists.
 * New, Edit and Copy can run schema validation through Settings, which reports each problem to
 * getSchemaValidationMessages, and that callback fills the shared _errors list. When validation
 * reports a problem they return an ErrorEntity wrapping that list; otherwise they return a
 * ReceiveFileSettingEntity. Each of New, Edit, Copy and Delete replaces _setting with a fresh
 * Settings for the user. Save writes through whichever _setting was created last, so one of them
 * must run first.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Xml.Linq;
using System.Linq;
using Privano.Neo.Zgn.DataAccess;
using Privano.Neo.Zgn.Biz.Entities;
using Privano.Neo.Base.BusinessLogics.Entities;

namespace Privano.Neo.Zgn.Biz
{
    using Settings = Privano.Neo.Zgn.DataAccess.Settings;
    /// <summary>
    /// 受信ファイル定義書ビジネスロジッククラス
    /// </summary>
    public class ReceiveFileSetting : Base.BusinessLogics.BusinessLogic
    {
        #region プロパティ

        /// <summary>設定ファイルアクセスクラス</summary>
        private Settings _setting;

        /// <summary>エラーリスト</summary>
        private ErrorList _errors;

        /// <summary>検証処理クラス</summary>
        private Validation _validate;

        #endregion

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public ReceiveFileSetting()
        {
            // isEntryCheck is a base-class member. It is set true only here, and Delete, Save and
            // CheckLicense set it false.
            isEntryCheck = true;
            // _errors is a single list shared by every method. New, Edit, Copy, Delete and
            // ValidateCheck clear it at the start, so a list returned earlier by ValidateCheck is
            // emptied by any later one of these calls.
            _errors = new ErrorList();
            _validate = new Validation();
        }

        /// <summary>
        /// XMLスキーマエラー発生時のコールバックメソッド
        /// </summary>
        /// <param name="type">不整合種別</param>
        /// <param name="line">不整合検出行番号</param>
        /// <param name="position">不整合検出桁番号</param>
        /// <param name="elementName">エレメント名</param>
        /// <param name="directoryName">ディレクトリ名</param>
        /// <param name="fileName">ファイル名</param>
        /// <param name="message">メッセージ</param>
        protected override void getSchemaValidationMessages(Base.DataAccesses.InvalidationTypeValues type, int line, int position, string elementName, string directoryName, string fileName, string message)
        {
            // The schema element name is mapped to a Receive-screen control name. If the mapping
            // comes back null or empty, the raw element name is used instead. Only the column
            // position is recorded, and the line number is dropped.
            string str = ZgnBiz.CreateControlName(elementName, ZgnBiz.SettingType.Receive);
            _errors.Add(new ErrorInfo(position.ToString(), message, string.Empty, string.Empty, string.Empty, new string[] { string.IsNullOrEmpty(str) ? elementName : str }));
        }

        /// <summary>
        /// 受信ファイル定義書の新規情報を作成する
        /// </summary>
        /// <param name="user">ユーザ名</param>
        /// <returns>受信ファイル定義書エンティティ</returns>
        public Base.BusinessLogics.Entities.Entity New(string user)
        {
            Logging.DebugBegan();
            Base.BusinessLogics.Entities.Entity entity = null;

            _errors.Clear();

            // The callback has to be assigned before Validate, or the schema problems would not
            // reach _errors and the ErrorEntity below would carry an empty list.
            _setting = new Settings(user);
            _setting.InvalidXmlMessage = getSchemaValidationMessages;
            _setting.Validate();

            // Any invalidation type other than None means the callback has collected errors. The
            // caller then gets those errors as an entity instead of an exception.
            if (_setting.InvalidationType != Base.DataAccesses.InvalidationTypeValues.None)
            {
                entity = new ErrorEntity(_errors);
            }
            else
            {
                try
                {
                    XDocument doc = _setting.Load();
                    // The loaded document is passed to CreateFile with the "Receive" kind, and the
                    // new entity wraps that same document with an empty second argument.
                    _setting.CreateFile(doc, "Receive");
                    entity = new ReceiveFileSettingEntity(doc, string.Empty);
                }
                catch (Exception ex)
                {
                    // Any failure while loading or creating is rethrown as message 10202150 built
                    // from the user and the original message. The original exception is not kept
                    // as an inner exception.
                    throw new Exception(getMessage("10202150", new string[] { user, ex.Message }));
                }
            }

            return entity;
        }

        /// <summary>
        /// 受信種別の情報を編集する
        /// </summary>
        /// <param name="user">ユーザ名</param>
        /// <param name="file">編集対象のファイル名</param>
        /// <param name="isSchemaCheck">XMLスキーマ検証を実行するかどうか</param>
        /// <returns>受信ファイル定義書エンティティ</returns>
        public Base.BusinessLogics.Entities.Entity Edit(string user, string file, bool isSchemaCheck)
        {
            Logging.DebugBegan();
            Base.BusinessLogics.Entities.Entity entity = null;
            _errors.Clear();

            _setting = new Settings(user);

            // When schema checking is off, Validate is never called. The check below then depends
            // on the invalidation type that a fresh Settings reports without validation.
            if (isSchemaCheck == true)
            {
                _setting.InvalidXmlMessage = getSchemaValidationMessages;
                _setting.Validate();
            }

            if (_setting.InvalidationType != Base.DataAccesses.InvalidationTypeValues.None)
            {
                entity = new ErrorEntity(_errors);
            }
            else
            {
                Common comm = Common.GetInstance();
                try
                {
                    entity = new ReceiveFileSettingEntity(_setting.Load(), "Edit", file);
                }
                catch (Exception ex)
                {
                    // The Logging object only supplies the operation ID here. The exit code, fixed
                    // and variable messages and guidance are stored on the shared Common instance,
                    // so callers read the details from Common after catching this exception.
                    Logging log = new Logging();
                    log.OperationID = "10206305";
                    log.OperationStatus = Logging.OperationStatusType.ERROR;
                    log.OperationAppend(new string[] { user, _validate.CreateSendOrReceive("Receive"), file, ex.Message });
                    comm.ExitCode = (int)Logging.ExitCodeType.FAILED;
                    comm.FixedMessage = getMessage(log.OperationID);
                    comm.VariableMessage = getVariableMessage(log.OperationID, new string[] { user, _validate.CreateSendOrReceive("Receive"), file, ex.Message });
                    comm.Guidance = getGuidance(log.OperationID);
                    throw new Exception(comm.FixedMessage);
                }
            }

            return entity;
        }

        /// <summary>
        /// ファイル定義書エンティティを複写する
        /// </summary>
        /// <param name="user">ユーザ名</param>
        /// <param name="file">複写対象のファイル名</param>
        /// <param name="isSchemaCheck">XMLスキーマ検証を実行するかどうか</param>
        /// <returns>受信ファイル定義書エンティティ</returns>
        public Base.BusinessLogics.Entities.Entity Copy(string user, string file, bool isSchemaCheck)
        {
            Logging.DebugBegan();
            Base.BusinessLogics.Entities.Entity entity = null;

            _errors.Clear();

            _setting = new Settings(user);

            if (isSchemaCheck == true)
            {
                _setting.InvalidXmlMessage = getSchemaValidationMessages;
                _setting.Validate();
            }

            if (_setting.InvalidationType != Base.DataAccesses.InvalidationTypeValues.None)
            {
                entity = new ErrorEntity(_errors);
            }
            else
            {
                try
                {
                    XDocument doc = _setting.Load();
                    // Select is an identity projection, so receives holds every ZenginFileType
                    // entry, both send and receive ones.
                    IEnumerable<XElement> receives = doc.Root.Element("FileType").Elements("ZenginFileType").Select(zgnType => zgnType);

                    // Both queries are bound to the current FileType element at this point. The
                    // Where filter is deferred and only runs when Copy enumerates orgFile.
                    IEnumerable<XElement> orgFile = doc.Root.Element("FileType").Elements("ZenginFileType").Where(
                        zgnType => zgnType.Element("File").Value.Equals(file)
                                && zgnType.Element("SendOrReceive").Value.Equals("Receive"));

                    // The original FileType is detached from the root and a new one is built from
                    // receives. Those entries still belong to the detached parent, so LINQ to XML
                    // copies them into the new element, which is appended at the end of the root.
                    // Any attributes or non-ZenginFileType children of the old element are not
                    // carried over.
                    doc.Root.Element("FileType").Remove();

                    doc.Root.Add(new XElement("FileType", receives));

                    _setting.Copy(doc, orgFile);

                    entity = new ReceiveFileSettingEntity(doc, "Copy", file);
                }
                catch (Exception ex)
                {
                    Common comm = Common.GetInstance();
                    // A FileNotFoundException whose file does exist on disk is reported as a
                    // FAILED exit with 10206305, the same code Edit uses. Every other failure,
                    // including a file that is really missing, becomes an ERROR exit with
                    // 10206013.
                    if (ex is System.IO.FileNotFoundException && System.IO.File.Exists(((System.IO.FileNotFoundException)ex).FileName))
                    {
                        comm.ExitCode = (int)Logging.ExitCodeType.FAILED;
                        comm.FixedMessage = getMessage("10206305");
                        comm.VariableMessage = getVariableMessage("10206305", new string[] { user, _validate.CreateSendOrReceive("Receive"), file, ex.Message });
                        comm.Guidance = getGuidance("10206305");
                        throw new Exception(comm.FixedMessage);
                    }
                    else
                    {
                        comm.ExitCode = (int)Logging.ExitCodeType.ERROR;
                        comm.FixedMessage = getMessage("10206013");
                        comm.VariableMessage = getVariableMessage("10206013", new string[] { user, ex.Message });
                        comm.Guidance = getGuidance("10206013");
                        throw new Exception(comm.FixedMessage);
                    }
                }
            }

            return entity;
        }

        /// <summary>
        /// 受信ファイル定義情報を削除する
        /// </summary>
        /// <param name="user">ユーザ名</param>
        /// <param name="file">削除対象のファイル名</param>
        /// <returns>処理結果</returns>
        public bool Delete(string user, string file)
        {
            Logging.DebugBegan();
            bool ret = false;
            // The flag is cleared before the try, so it stays false even when the delete throws.
            isEntryCheck = false;
            try
            {
                _errors.Clear();

                _setting = new Settings(user);
                XDocument doc = _setting.Load();

                // Every receive entry whose File matches is removed. Send entries with the same
                // name are kept. If nothing matches, the document is still saved and success is
                // logged.
                doc.Root.Element("FileType").Elements("ZenginFileType").Where(
                    fileType => fileType.Element("File").Value.Equals(file)
                            && fileType.Element("SendOrReceive").Value.Equals("Receive")).Remove();

                _setting.Save(user, doc);
                ret = true;
                putInfo("10206203", new string[] { user, _validate.CreateSendOrReceive("Receive"), file });
            }
            catch (Exception ex)
            {
                // Unlike Edit and Copy, this path leaves Common untouched. The thrown message
                // carries both the fixed and variable text, separated by a newline.
                putError("10206302", new string[] { user, _validate.CreateSendOrReceive("Receive"), file, ex.Message });
                throw new Exception(string.Format("{0}{1}{2}",
                    getMessage("10206302"),
                    Environment.NewLine,
                    getVariableMessage("10206302", new string[] { user, _validate.CreateSendOrReceive("Receive"), file, ex.Message })));
            }
            isEntryCheck = false;
            return ret;
        }

        /// <summary>
        /// 比較対象の情報を比較する
        /// </summary>
        /// <param name="update">更新対象エンティティ</param>
        /// <param name="current">現在の情報のエンティティ</param>
        /// <returns>true=相違有り／false=相違無し</returns>
        public override bool IsDifferent(Base.BusinessLogics.Entities.Entity update, Base.BusinessLogics.Entities.Entity current)
        {
            Logging.DebugBegan();
            bool ret = false;

            // The text forms of the two sources are compared. Any textual difference, such as
            // attribute order or whitespace, counts as a change even when the content is
            // equivalent.
            if (!update.GetSource().ToString().Equals(current.GetSource().ToString()))
            {
                ret = true;
            }

            return ret;
        }

        /// <summary>
        /// ユーザ編集エンティティの検証処理
        /// </summary>
        /// <param name="entity">受信ファイル定義書エンティティ</param>
        /// <param name="mode">検証モード</param>
        /// <param name="isLoad">読込時モード</param>
        /// <param name="treeEntity">テンプレート種別の情報を定義するエンティティ</param>
        /// <returns>エラーリスト</returns>
        public ErrorList ValidateCheck(ReceiveFileSettingEntity entity, string mode, bool isLoad, Base.BusinessLogics.Entities.Entity treeEntity)
        {
            Logging.DebugBegan();
            _errors.Clear();

            // The three structural checks are skipped only when loading in a mode other than Copy.
            // Example: isLoad=false runs them, isLoad=true with "Copy" runs them, and isLoad=true
            // with "Edit" skips them. Because of short-circuiting, mode is only read when isLoad
            // is true.
            if (!isLoad
                || (isLoad && mode.Equals("Copy")))
            {
                _errors.AddRange(_validate.CheckDuplicateFile(entity, mode, false, treeEntity));
                _errors.AddRange(_validate.CheckTextLengthMinValue(entity, false));
                _errors.AddRange(_validate.CheckReceiveDataFile(entity, false));
            }
            // The remaining checks always run. Their errors are appended in this sequence, which
            // sets the order of the returned list.
            _errors.AddRange(_validate.CheckRestriction(entity, Validation.RestrictionType.HalfAlphaOrDigit, true));
            _errors.AddRange(_validate.CheckRestriction(entity, Validation.RestrictionType.Name, false));
            _errors.AddRange(_validate.CheckNameBox(entity.User, entity.File, ZgnBiz.SettingType.Receive));
            _errors.AddRange(_validate.CheckLength(entity.ZenginFileName, Validation.RestrictionType.LengthZenginFileName, entity.User, entity.File, ZgnBiz.SettingType.Receive));
            _errors.AddRange(_validate.CheckLength(entity.FileAccessKey, Validation.RestrictionType.LengthFileAccessKey, entity.User, entity.File, ZgnBiz.SettingType.Receive));
            _errors.AddRange(_validate.CheckLength(entity.FileSubInfo, Validation.RestrictionType.LengthFileSubInfo, entity.User, entity.File, ZgnBiz.SettingType.Receive));
            _errors.AddRange(_validate.CheckValueArea(entity.RecordLength, Validation.RestrictionType.AreaRecordLength, entity.User, entity.File, ZgnBiz.SettingType.Receive));
            _errors.AddRange(_validate.CheckValueArea(entity.TextLength, Validation.RestrictionType.AreaTextLength, entity.User, entity.File, ZgnBiz.SettingType.Receive));
            _errors.AddRange(_validate.CheckRestriction(entity, Validation.RestrictionType.AbsolutePath, false));
            _errors.AddRange(_validate.CheckRestriction(entity, Validation.RestrictionType.HexaDecimal, true));
            _errors.AddRange(_validate.CheckRestriction(entity, Validation.RestrictionType.Decimal, true));
            _errors.AddRange(_validate.CheckRestriction(entity, Validation.RestrictionType.Indispensability, false));
            // The shared _errors instance itself is returned, not a copy.
            return _errors;
        }

        /// <summary>
        /// ユーザ編集エンティティの格納処理
        /// </summary>
        /// <param name="entity">受信ファイル定義書エンティティ</param>
        /// <returns>エラーリスト</returns>
        public ErrorList Save(Base.BusinessLogics.Entities.Entity entity)
        {
            // Errors come back in a fresh list rather than _errors. A full disk is reported
            // through that list, while write failures throw.
            Logging.DebugBegan();
            ErrorList ret = new ErrorList();
            isEntryCheck = false;

            string log_user = string.Empty;
            string log_sendOrReceive = string.Empty;
            string log_fileName = string.Empty;

            Common comm = Common.GetInstance();

            try
            {
                // ロギング用ファイルの情報を生成
                log_user = ((ReceiveFileSettingEntity)entity).User;
                log_sendOrReceive = _validate.CreateSendOrReceive("Receive");
                log_fileName = ((ReceiveFileSettingEntity)entity).File;

                // ディスク残容量チェック
                if (comm.CheckDiskFull())
                {
                    string diskFullMessage = getDialogMessage("DiskFull");
                    putError("10206304", new string[] { log_user, log_sendOrReceive, log_fileName, diskFullMessage });
                    comm.ExitCode = (int)Logging.ExitCodeType.WRITE_ERROR;
                    comm.FixedMessage = getMessage("10206304");
                    comm.VariableMessage = getVariableMessage("10206304", new string[] { log_user, log_sendOrReceive, log_fileName, diskFullMessage });
                    comm.Guidance = getGuidance("10206304");
                    ret.Add(new ErrorInfoEx("IO", string.Format("{0}{1}{2}", comm.FixedMessage, Environment.NewLine, comm.VariableMessage)));
                    return ret;
                }

                // The edited document is taken straight from the entity and is not modified. The
                // transform below reads it and writes a new document.
                XDocument newDoc = (XDocument)((ReceiveFileSettingEntity)entity).GetSource();

                System.Xml.Xsl.XslCompiledTransform trans = new System.Xml.Xsl.XslCompiledTransform();

                System.IO.Stream stream = ZgnBiz.GetStreamFromNamespaceResources(Resources.Index.FileXSL);

                // The resource stream is rewound before the XSL is loaded, so the load starts at
                // the beginning whatever position the stream is at.
                stream.Seek(0, System.IO.SeekOrigin.Begin);
                using (System.Xml.XmlReader xrReader = System.Xml.XmlReader.Create(stream))
                {
                    trans.Load(xrReader);
                }

                using (System.IO.MemoryStream ms = new System.IO.MemoryStream())
                {
                    // The transform output goes into memory. The stream is rewound so that
                    // XDocument.Load can parse it from the start, and the result is saved through
                    // _setting from the most recent New, Edit, Copy or Delete. If none has run,
                    // _setting is null and the failure ends up in the catch as 10206304.
                    trans.Transform(new System.Xml.XPath.XPathDocument(newDoc.CreateReader()), null, ms);

                    ms.Seek(0, System.IO.SeekOrigin.Begin);
                    _setting.Save(log_user, System.Xml.Linq.XDocument.Load(System.Xml.XmlReader.Create(ms)));
                }

                // On success the exit code and messages are updated, but Guidance is not, so any
                // guidance from an earlier failure stays on Common.
                putInfo("10206301", new string[] { log_user, log_sendOrReceive, log_fileName });
                comm.ExitCode = (int)Logging.ExitCodeType.SUCCESS;
                comm.FixedMessage = getMessage("10206301");
                comm.VariableMessage = getVariableMessage("10206301", new string[] { log_user, log_sendOrReceive, log_fileName });
            }
            catch (Exception ex)
            {
                putError("10206304", new string[] { log_user, log_sendOrReceive, log_fileName, ex.Message });
                comm.ExitCode = (int)Logging.ExitCodeType.WRITE_ERROR;
                comm.FixedMessage = getMessage("10206304");
                comm.VariableMessage = getVariableMessage("10206304", new string[] { log_user, log_sendOrReceive, log_fileName, ex.Message });
                comm.Guidance = getGuidance("10206304");
                throw new Exception(comm.FixedMessage);
            }

            return ret;
        }

        /// <summary>
        /// 機能使用許諾チェック
        /// </summary>
        /// <param name="entity">受信ファイル定義書エンティティ</param>
        /// <returns>エラーリスト</returns>
        public ErrorList CheckLicense(Base.BusinessLogics.Entities.Entity entity)
        {
            Logging.DebugBegan();
            ErrorList ret = new ErrorList();
            isEntryCheck = false;

            string log_user = string.Empty;
            string log_sendOrReceive = string.Empty;
            string log_fileName = string.Empty;

            try
            {
                // The entity is cast before the try can fail elsewhere. If the cast fails, the log
                // fields are still empty when the catch reports it.
                log_user = ((ReceiveFileSettingEntity)entity).User;
                log_sendOrReceive = _validate.CreateSendOrReceive("Receive");
                log_fileName = ((ReceiveFileSettingEntity)entity).File;

                License license = new License();
                string userInfo = string.Empty;
                string logInfo = string.Empty;

                // Permission to use the template-create function is checked. When it is denied,
                // logInfo supplies the reason that is logged and returned.
                if (!license.IsActivateFunctionCheck(License.FunctionMode.TemplateCreate, out userInfo, out logInfo))
                {
                    putError("10206304", new string[] { log_user, log_sendOrReceive, log_fileName, logInfo });
                    ret.Add(new ErrorInfoEx(getMessage("10206304", new string[] { log_user, log_sendOrReceive, log_fileName, logInfo })));
                }
            }
            catch (Exception ex)
            {
                // Exceptions are turned into error entries instead of being rethrown. An empty
                // returned list is the only signal that the function is permitted.
                putError("10206304", new string[] { log_user, log_sendOrReceive, log_fileName, ex.Message });
                ret.Add(new ErrorInfoEx(getMessage("10206304", new string[] { log_user, log_sendOrReceive, log_fileName, ex.Message })));
            }

            return ret;
        }

        /// <summary>
        /// 改行コードチェックボックスが有効な場合、改行コードのテキストの入力を可能にする
        /// </summary>
        /// <param name="targetText">対象テキストボックス</param>
        /// <param name="targetValue">対象文字列</param>
        public void EnableFileSubInfo(TextBox targetText, string targetValue)
        {
            Logging.DebugBegan();
            try
            {
                // The 11th character (index 10) of targetValue decides the state, and the box is
                // enabled only when it parses to 1. Example: "00000000001" enables the box, and
                // "00000000000" disables it. A value shorter than 11 characters, or null, throws
                // inside the try, and the exception is only logged, leaving Enabled unchanged.
                targetText.Enabled = Common.TryParseInt(targetValue.Substring(10, 1)) == 1;
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }
    }
}
