/*
 * Manages one user's client settings document through a Settings data-access object: New builds an
 * empty document, Edit and Copy load a named user's file (optionally after schema validation),
 * ValidateCheck runs field checks on an entity, Save clears unused proxy and SSL fields, runs the
 * document through an embedded XSL and writes the result, Delete removes the user, and
 * CheckLicense checks the ZenginClient license. Save calls methods on _setting without assigning
 * it, so New, Edit, Copy or Delete must have run on the same instance first. The _errors list is
 * shared by the schema callback, Edit, Copy and ValidateCheck, and is cleared by each of the last
 * three. Most failures are reported by setting exit code, messages and guidance on the Common
 * singleton and then throwing an Exception that carries only the fixed message.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Xml;
using System.Xml.Linq;
using System.Xml.Schema;
using System.Xml.Xsl;
using System.Xml.XPath;

using Privano.Neo.Base.BusinessLogics;
using Privano.Neo.Base.BusinessLogics.Entities;
using Privano.Neo.Base.DataAccesses;
using Privano.Neo.Zgn.Biz.Entities;
using Privano.Neo.Zgn.DataAccess;

using Privano.Neo.Zgn.Resources;

namespace Privano.Neo.Zgn.Biz
{
    using Settings = Privano.Neo.Zgn.DataAccess.Settings;
    /// <summary>
    /// 依頼人情報データ処理クラス
    /// </summary>
    public class UserSetting : BusinessLogic
    {
        #region 定数／列挙型

        #endregion
        #region メンバー変数
        /// <summary>依頼人情報DataAccess</summary>
        private Settings _setting;
        /// <summary>エラーリスト</summary>
        private ErrorList _errors;
        /// <summary>Validate Check用ロジッククラス</summary>
        private Validation _validate;
        #endregion
        #region コンストラクタ

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public UserSetting()
            : base()
        {
            // isEntryCheck is a base-class flag. Delete, Save and CheckLicense set it to false.
            // Only Delete sets it back to true, and only when the delete succeeds.
            isEntryCheck = true;
            // ValidateCheck returns this same list object, and ErrorEntity is built from it. A
            // caller holding either one sees it emptied by the next Edit, Copy or ValidateCheck
            // call on this instance.
            _errors = new ErrorList();
            _validate = new Validation();
        }
        #endregion
        #region メソッド
        /// <summary>
        /// スキーマチェックによる検証結果を1件ずつコールバックするメソッド。<br />
        /// このメソッドはXsdAccess.Validateメソッドより、XmlSchema.Validateメソッドが呼ばれた時に実行される。<br />
        /// 事前にコールバックメソッドは<see cref="XsdAccess.InvalidXmlMessage"/>に登録する必要があります。
        /// </summary>
        /// <remarks>
        /// Validateエラー、Validate警告、Validateチェック時に発生した各エラーはここで捕捉され_errorsに格納されます。
        /// </remarks>
        /// <seealso cref="XsdAccess.InvalidXmlMessage"/>
        /// <seealso cref="XsdAccess.Validate()"/>
        protected override void getSchemaValidationMessages(InvalidationTypeValues type, Int32 line, Int32 position, String elementName, String directoryName, String fileName, String message)
        {
            // The schema element name is mapped to a control name for user settings. When no
            // mapping is found (null or empty), the raw element name is used instead. Only the
            // column position goes into the ErrorInfo; the line argument is not used.
            String name = ZgnBiz.CreateControlName(elementName, ZgnBiz.SettingType.User);
            _errors.Add(new ErrorInfo(position.ToString(), message, String.Empty, String.Empty, String.Empty, new string[] { (String.IsNullOrEmpty(name) == true) ? elementName : name }));
        }
        /// <summary>
        /// Gets a new entity.
        /// 新規のエンティティを取得します。
        /// </summary>
        /// <returns>
        /// 新規エンティティ。
        /// </returns>
        /// <remarks>
        /// 新規のエンティティを取得します。依頼人情報名は空白です。
        /// </remarks>
        public override Entity New()
        {
            // Builds a fresh document with a root and one user element whose name is empty, and
            // replaces any _setting from an earlier call.
            Logging.DebugBegan();
            UserSettingEntity entity = null;

            try
            {
                _setting = new Settings();

                var setting = _setting.CreateRoot();
                _setting.CreateUser(setting, String.Empty);

                entity = new UserSettingEntity(setting);
            }
            catch (Exception ex)
            {
                // Here a failure is only logged and the method returns null, unlike Edit and Copy,
                // which throw.
                Logging.DebugException(ex);
            }
            return entity;
        }
        /// <summary>
        /// Edits the specified user.
        /// 編集モード。
        /// </summary>
        /// <param name="user">
        /// ユーザーを特定する名称を設定します。
        /// </param>
        /// <param name="isSchemaCheck">
        /// データの検証処理を行う場合は true。行わない場合は false。
        /// </param>
        /// <returns>
        /// エンティティ。エラー時はエラーエンティティ。
        /// </returns>
        /// <remarks>
        /// ファイルより指定されたユーザーの依頼人情報を読込み、依頼人情報エンティティを返す。
        /// ファイル読込み中にエラーが発生した場合はエラーエンティティを返す
        /// </remarks>
        /// <exception cref="System.Exception"/>
        public Entity Edit(string user, bool isSchemaCheck)
        {
            Logging.DebugBegan();
            Entity entity = null;
            //DataAccessからの不正なメッセージはすでに捕捉しているためここでクリアしておく
            _errors.Clear();
            // Binds the data access to the named user's file. It also replaces _setting, which a
            // later Save on this instance uses.
            _setting = new Settings(user);
            //設定ファイルを読込みチェックする必要がある場合に実施
            if (isSchemaCheck == true)
            {
                //設定ファイル検証時に類エラーをキャプチャするためのイベントを指定
                _setting.InvalidXmlMessage = getSchemaValidationMessages;
                //設定ファイルを検証
                _setting.Validate();
            }
            //検証に成功しなかった場合はエラーエンティティを生成して返す
            if (_setting.InvalidationType != InvalidationTypeValues.valid)
            {
                // When isSchemaCheck is false, Validate is not called, so this branch depends only
                // on the InvalidationType that the new Settings object already reports. The error
                // entity wraps the shared _errors list that the callback filled.
                entity = new ErrorEntity(_errors);
            }
            else
            {
                // The Common singleton is fetched here, but it is used only in the catch block to
                // carry the failure details.
                Common common = Common.GetInstance();
                //エンティティを取得
                try
                {
                    // The mode string "Edit" is passed to the entity constructor; Copy passes
                    // "Copy" instead.
                    entity = new UserSettingEntity(_setting.Load(),"Edit");
                }
                catch (Exception ex)
                {
                    Logging logging = new Logging();
                    //条件指定されたファイルをオープンできませんでした。ファイルが見つからない可能性があります。対象ファイル：ファイル名
                    logging.OperationID = "10206207";
                    logging.OperationStatus = Logging.OperationStatusType.Abort;
                    logging.OperationAppend(new string[] { user,ex.Message });
                    // Edit always reports code 10206207 with ArgumentError, even when the file is
                    // missing. Copy separates the file-missing case.
                    common.ExitCode = (Int32)ExitCodeValues.ArgumentError;
                    common.FixedMessage = getMessage(logging.OperationID);
                    common.VariableMessage = getVariableMessage(logging.OperationID, new string[] { user, ex.Message });
                    common.Guidance = getGuidance(logging.OperationID);
                    // The original exception is not chained. Its message survives only in
                    // common.VariableMessage.
                    throw new Exception(common.FixedMessage);
                }
            }
            return entity;
        }
        /// <summary>
        /// Copies the specified user.
        /// 複写モード。
        /// </summary>
        /// <param name="user">
        /// ユーザーを特定する名称を設定します。
        /// </param>
        /// <returns>
        /// エンティティ。エラー時はエラーエンティティ。
        /// </returns>
        /// <remarks>
        /// ファイルより指定されたユーザーの依頼人情報を読込み、依頼人情報エンティティを返す。
        /// ファイル読込み中にエラーが発生した場合はエラーエンティティを返す
        /// </remarks>
        /// <exception cref="System.Exception"/>
        public Entity Copy(string user, bool isSchemaCheck)
        {
            Logging.DebugBegan();
            Entity entity = null;
            //DataAccessからの不正なメッセージはすでに捕捉しているためここでクリアしておく
            _errors.Clear();
            // Copy loads and validates exactly as Edit does. It differs only in the mode string
            // passed to the entity and in how load failures are classified.
            _setting = new Settings(user);
            //設定ファイルを読込みチェックする必要がある場合に実施
            if (isSchemaCheck == true)
            {
                //設定ファイル検証時に類エラーをキャプチャするためのイベントを指定
                _setting.InvalidXmlMessage = getSchemaValidationMessages;
                //設定ファイルを検証
                _setting.Validate();
            }
            //検証に成功しなかった場合はエラーエンティティを生成して返す
            if (_setting.InvalidationType != InvalidationTypeValues.valid)
            {
                entity = new ErrorEntity(_errors);
            }
            else
            {
                //エンティティを取得
                try
                {
                    entity = new UserSettingEntity(_setting.Load(), "Copy");
                }
                catch (Exception ex)
                {
                    Common common = Common.GetInstance();
                    FileNotFoundException notFound = ex as FileNotFoundException;
                    // A missing file is reported only when the exception is a
                    // FileNotFoundException and the file is really absent. For example, an
                    // XmlException from a malformed file makes notFound null and leads to
                    // ArgumentError 10206207. A FileNotFoundException with a null FileName also
                    // takes the FileNotFound branch, because File.Exists returns false for null.
                    if (notFound == null || File.Exists(notFound.FileName) == true)
                    {
                        //条件指定されたファイルをオープンできませんでした。ファイルが見つからない可能性があります。対象ファイル：ファイル名
                        common.ExitCode = (Int32)ExitCodeValues.ArgumentError;
                        common.FixedMessage = getMessage("10206207");
                        common.VariableMessage = getVariableMessage("10206207", new string[] { user, ex.Message });
                        common.Guidance = getGuidance("10206207");
                        throw new Exception(common.FixedMessage);
                    }
                    else
                    {
                        //依頼人情報ファイルが存在しない
                        common.ExitCode = (Int32)ExitCodeValues.FileNotFound;
                        // Code 10206013 is used for an absent settings file, with exit code
                        // FileNotFound.
                        common.FixedMessage = getMessage("10206013");
                        common.VariableMessage = getVariableMessage("10206013", new string[] { user, ex.Message });
                        common.Guidance = getGuidance("10206013");
                        throw new Exception(common.FixedMessage);
                    }
                }
            }
            return entity;
        }
        /// <summary>
        /// 指定されたユーザーの依頼人情報をストアから削除します。
        /// </summary>
        /// <param name="user">ユーザ名</param>
        /// <returns>
        /// 削除結果。削除成功時はTrue。削除失敗時はFalse。
        /// </returns>
        /// <remarks>
        /// 削除に失敗した場合は例外を投げます。
        /// </remarks>
        public Boolean Delete(String user)
        {
            Boolean ret = false;
            //チェック不要
            isEntryCheck = false;
            try
            {
                // A Settings object created without a user name is used here; the user to remove
                // is passed to Delete instead.
                _setting = new Settings();
                //指定されたユーザーの依頼人情報をストアから削除する
                _setting.Delete(user);
                ret = true;
                // The success message is logged only after the store delete returned without
                // throwing.
                putInfo("10206202", new string[] { user });
            }
            catch (Exception ex)
            {
                putError("10206204", new string[] { user, ex.Message });
                // Failures reach the caller only through this exception, whose text joins the
                // fixed and variable messages of 10206204 with a newline. Common is not updated
                // here, unlike the other failure paths.
                throw new Exception(String.Format("{0}{1}{2}",getMessage("10206204"),Environment.NewLine,getVariableMessage("10206204", new string[] { user, ex.Message })));
            }
            isEntryCheck = true;
            return ret;
        }
        /// <summary>
        /// 渡された依頼人情報エンティティと、システム保持の依頼人情報エンティティを比較します。
        /// </summary>
        /// <param name="update">現在のエンティティ</param>
        /// <param name="current">保存してあるエンティティ</param>
        /// <returns>
        /// 差違あり True。差異なし False。
        /// </returns>
        /// <remarks></remarks>
        public override Boolean IsDifferent(Entity update, Entity current)
        {
            Logging.DebugBegan();
            Boolean ret = false;
            // The two sources are compared by their string forms. Any textual difference counts as
            // a change, for example different formatting of otherwise equal content. A null source
            // on either side throws.
            if (!update.GetSource().ToString().Equals(current.GetSource().ToString()))
            {
                ret = true;
            }
            return ret;
        }
        /// <summary>
        /// 依頼人情報エンティティの値チェックを行います。
        /// プロパティ値・パラメタの整合性チェックは
        /// Validate.checkRestriction()メソッドにて行われます。
        /// </summary>
        /// <param name="entity">
        /// 依頼人情報エンティティ
        /// </param>
        /// <param name="mode">
        /// Edit：編集時
        /// Copy【複写時】
        /// </param>
        /// <returns>
        /// エラー情報リスト
        /// </returns>
        /// <remarks> 
        /// メソッド：依頼人情報エンティティの値チェックを行います。
        /// </remarks>
        /// Exceptionなし        
        public ErrorList ValidateCheck( UserSettingEntity entity, String mode, Boolean isLoad, Entity treeEntity )
        {
            Logging.DebugBegan();
            //エラーリスト初期化
            _errors.Clear();
            // 依頼人名の重複チェック(Copy・新規作成時)
            //isLoad:falseの場合は新規作成or読込前、
            //isLoad:trueの場合は新規：造反作成、編集：読込後
            if (!isLoad || ( isLoad && mode.Equals("Copy") ))
            {
            _errors.AddRange(_validate.CheckDuplicateUser(entity, mode, false, treeEntity ));
            }
            // 依頼人名のRestrictionチェック
            _errors.AddRange(_validate.CheckRestriction(entity, Validation.RestrictionType.Name, false));
            _errors.AddRange(_validate.CheckNameBox(entity.User, String.Empty, ZgnBiz.SettingType.User));
            // Each length or range check receives the user name and SettingType.User, so its
            // errors can be tied to this user.
            _errors.AddRange(_validate.CheckLength(entity.UserCenterCode, Validation.RestrictionType.LengthUserCenterCode, entity.User, String.Empty, ZgnBiz.SettingType.User));
            _errors.AddRange(_validate.CheckLength(entity.SelfCenterCode, Validation.RestrictionType.LengthSelfCenterCode, entity.User, String.Empty, ZgnBiz.SettingType.User));
            _errors.AddRange(_validate.CheckLength(entity.ZenginPassword, Validation.RestrictionType.LengthZenginPassword, entity.User, String.Empty, ZgnBiz.SettingType.User));
            _errors.AddRange(_validate.CheckValueArea(entity.PortNo, Validation.RestrictionType.AreaPortNo, entity.User, String.Empty, ZgnBiz.SettingType.User));
            _errors.AddRange(_validate.CheckRestriction(entity, Validation.RestrictionType.AreaRedialCount, false));
            _errors.AddRange(_validate.CheckRestriction(entity, Validation.RestrictionType.AreaRedialInterval, false));
            _errors.AddRange(_validate.CheckValueArea(entity.ProxyPortNo, Validation.RestrictionType.AreaProxyPortNo, entity.User, String.Empty, ZgnBiz.SettingType.User));

            _errors.AddRange(_validate.CheckRestriction(entity, Validation.RestrictionType.HexaDecimal, true));
            _errors.AddRange(_validate.CheckRestriction(entity, Validation.RestrictionType.Decimal, true));
            // プロキシモードが"Use"の時プロキシサーバの入力チェックを行います。
            _errors.AddRange(_validate.CheckRestriction(entity, Validation.RestrictionType.Indispensability, false));
            // Two conditions are passed with message key 10206017: the proxy mode equals the enum
            // name "Use" (an exact, case-sensitive string comparison), and the proxy server is
            // exactly the empty string. A null server does not equal String.Empty. The error is
            // tied to the control txtProxyServer.
            _errors.AddRange(_validate.CheckComplexIndispensability(
                new Func<Boolean>[] {
                () => ProxyModeValues.Use.ToString().Equals( entity.ProxyMode ),
                () => entity.ProxyServerServer == String.Empty,
                },
                errorMessage => new ErrorInfo(String.Empty, errorMessage, String.Empty, entity.User, String.Empty, new string[] { "txtProxyServer", }),
                "10206017"
            ));
            // Same pattern for SSL: the verification type equals "Use" and the certificate file is
            // empty, with message key 10206018 and the control txtSSLCertFile.
            _errors.AddRange(_validate.CheckComplexIndispensability(
                new Func<Boolean>[] {
                () => SSLVerifyValues.Use.ToString().Equals( entity.SSLCertificationType ),
                () => entity.SSLCertFile == String.Empty,
                },
                errorMessage => new ErrorInfo(String.Empty, errorMessage, String.Empty, entity.User, String.Empty, new string[] { "txtSSLCertFile", }),
                "10206018"
            ));
            _errors.AddRange(_validate.CheckRestriction(entity, Validation.RestrictionType.SSLCertFile, false));
            _errors.AddRange(_validate.CheckRestriction(entity, Validation.RestrictionType.SSLPrivateKey, false));

            // Returns the shared _errors list, not a copy.
            return _errors;
        }
        /// <summary>
        /// エンティティの内容をストアに保存します。
        /// ストアに保存する情報はコントローラ層で更新した情報。
        /// </summary>
        /// <param name="entity">エンティティ情報</param>
        /// <returns>エンティティの内容をストアに保存処理結果</returns>
        /// <remarks>コントローラー層からのストアへの変更要求によって
        /// エンティティの情報からデータストアにデータを保存して良いかどうか処理します。
        /// </remarks>
        public ErrorList Save( Entity entity )
        {
            Logging.DebugBegan();
            // Save uses its own local list, so it does not disturb the _errors list that
            // ValidateCheck returned.
            ErrorList errors = new ErrorList();
            //チェック不要
            isEntryCheck = false;
            String user = String.Empty;
            Common common = Common.GetInstance();
            try
            {
                // A non-UserSettingEntity throws InvalidCastException here. The catch block below
                // reports it as IO error 10206206.
                user = (((UserSettingEntity)entity).User);

                // The disk-space check runs before anything is changed or written. In this case
                // the method returns a one-entry list of kind "IO" instead of throwing, unlike the
                // other failures.
                if ( common.CheckDiskFull() == true ) {
                    String message = getDialogMessage("DiskFull");
                    putError( "10206206", new String[] { user, message } );
                    //エラーが発生しました。［ユーザー名］の保存に失敗しました。異常系処理を実行した形跡があります。監査ログファイルを参照してください。
                    common.ExitCode = (Int32)ExitCodeValues.IOError;
                    common.FixedMessage = getMessage( "10206206" );
                    common.VariableMessage = getVariableMessage( "10206206", new String[] { user, message } );
                    common.Guidance = getGuidance( "10206206" );
                    errors.Add( new ErrorInfoEx( "IO", String.Format("{0}{1}{2}",common.FixedMessage,Environment.NewLine,common.VariableMessage) ) );
                    return errors;
                }

                //XML文書形式のエンティティを渡す
                XDocument entityDoc = (XDocument)((UserSettingEntity)entity).GetSource();

                // モードによる消去条件を告込{proxymode}
                XElement entityEl = null;
                // The path Root/UserType/ZenginClientType/ProxyType must exist. A missing element
                // throws NullReferenceException, which is reported as a save failure.
                entityEl = entityDoc.Root.Element( "UserType" ).Element( "ZenginClientType" ).Element( "ProxyType" );
                // The condition is true whenever ProxyMode's text is not "Use". The actions blank
                // the proxy password, server and user and set the port to 0.
                _setting.AdjustElements( () =>
                    ProxyModeValues.Use.ToString() != entityEl.Element( "ProxyMode" ).Value , new Action[] {
                    () => entityEl.Element( "ProxyPassword" ).SetValue( String.Empty ),
                    () => entityEl.Element( "ProxyPortNo" ).SetValue( (UInt16) 0 ),
                    () => entityEl.Element( "ProxyServer" ).SetValue( String.Empty ),
                    () => entityEl.Element( "ProxyUser" ).SetValue( String.Empty ),
                } );

                // The lambdas capture the variable entityEl, not its current value. AdjustElements
                // must therefore finish the proxy delegates before this reassignment, or they
                // would act on the SSL element.
                entityEl = entityDoc.Root.Element("UserType").Element("ZenginClientType").Element("SSLCertificationType");
                // The condition is true whenever SSLVerify's text is not "Use". The actions blank
                // the certificate file, password and private key and set SSLUseCommonInfo to
                // "false".
                _setting.AdjustElements( () =>
                    SSLVerifyValues.Use.ToString() != entityEl.Element("SSLVerify").Value , new Action[] {
                    () => entityEl.Element( "SSLCertFile" ).SetValue( String.Empty ),
                    () => entityEl.Element( "SSLUseCommonInfo" ).SetValue( "false" ),
                    () => entityEl.Element( "SSLPassword" ).SetValue( String.Empty ),
                    () => entityEl.Element( "SSLPrivateKey" ).SetValue( String.Empty )
                } );
                //XSLファイルをロード
                XslCompiledTransform xslt = new XslCompiledTransform();
                // The XSL is read from an embedded resource on every save. Seeking to 0 ensures it
                // is read from the start even if the stream was read before.
                Stream stream = ZgnBiz.GetStreamFromNamespaceResources(Index.FileXSL);
                stream.Seek(0, SeekOrigin.Begin);
                using (XmlReader reader = XmlReader.Create(stream))
                {
                    xslt.Load(reader);
                }

                using (MemoryStream saveStream = new MemoryStream())
                {
                    // The transform reads the edited in-memory document and writes into
                    // saveStream. Without the rewind that follows, XDocument.Load would start at
                    // the end of the stream and find no root element.
                    xslt.Transform(new XPathDocument(entityDoc.CreateReader()), null, saveStream);
                    saveStream.Seek(0, SeekOrigin.Begin);
                    
                    // What gets persisted is the transformed output, not entityDoc itself.
                    _setting.Save( user, XDocument.Load( XmlReader.Create( saveStream ) ) );
                }
                putInfo("10206201", new string[] { user });
                // On success the exit code is set to Normality and the messages are filled, but
                // Guidance is left as it was.
                common.ExitCode = (Int32)ExitCodeValues.Normality;
                common.FixedMessage = getMessage("10206201");
                common.VariableMessage = getVariableMessage("10206201", new string[] { user });
                return errors;

            }
            catch ( Exception ex )
            {
                // Every exception in the try block, including casts and missing elements, is
                // reported as IOError 10206206 and rethrown with only the fixed message.
                putError("10206206", new string[] { user, ex.Message });
                common.ExitCode = (Int32)ExitCodeValues.IOError;
                common.FixedMessage = getMessage("10206206");
                common.VariableMessage = getVariableMessage("10206206", new string[] { user, ex.Message });
                common.Guidance = getGuidance("10206206");
                throw new Exception(common.FixedMessage);
            }
        }
        /// <summary>
        /// エンティティのボタン使用・非使用をライセンスで制御する
        /// 現在対象ボタン＝【検証した設定ファイルを編集する】　※ファイルを咥えて設定値を確認する場合
        ///       体系によりチェックを直接ボタンイベントに行わない。
        /// </summary>
        /// <param name="entity">対象エンティティ</param>
        /// <returns>エラーリスト</returns>
        /// <remarks></remarks>
        public ErrorList CheckLicense(Entity entity)
        {
            Logging.DebugBegan();
            ErrorList errors = new ErrorList();
            //チェック不要
            isEntryCheck = false;
            String user = String.Empty;
            try
            {
                // A non-UserSettingEntity throws here and is turned into a returned error entry by
                // the catch below.
                user = (((UserSettingEntity)entity).User);

                License license = new License();
                String mode = String.Empty;
                String lastDate = String.Empty;
                // Only the activation result and lastDate are used; mode is ignored. An inactive
                // license adds an entry under the same code 10206206 that Save uses, with lastDate
                // as the variable text.
                if ( license.IsActivateFunctionCheck( License.FunctionMode.ZenginClient, out mode, out lastDate ) == false ) {
                    putError("10206206", new String[] { user, lastDate });
                    errors.Add(new ErrorInfoEx(getMessage("10206206", new String[] { user, lastDate }) ));
                }
            }
            catch (Exception ex)
            {
                putError("10206206", new String[] { user, ex.Message });
                // Exceptions are also turned into list entries, so CheckLicense never throws on
                // its own.
                errors.Add(new ErrorInfoEx(getMessage("10206206", new String[] { user, ex.Message }) ));
            }
            // An empty list means the ZenginClient function is active.
            return errors;
        }
        #endregion
    }
}
