/*
 * Loads, checks, copies, deletes and saves the send-side file entries of one user's settings XML.
 * Each of New, Edit, Copy and Delete builds a fresh DataAccess.Settings for the user into
 * _setting. Where schema checking applies, Settings reports each problem through the
 * InvalidXmlMessage delegate into the shared _errors list, and any invalidation yields an
 * ErrorEntity instead of a SendFileSettingEntity. Failures fill the shared Common instance with an
 * exit code, messages and guidance for a message ID, then throw the fixed message. Save writes
 * through whichever _setting was created last.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml;
using System.Xml.Linq;
using System.Xml.XPath;
using System.Xml.Xsl;
using Privano.Neo.Base.BusinessLogics;
using Privano.Neo.Base.BusinessLogics.Entities;
using Privano.Neo.Base.DataAccesses;
using Privano.Neo.Zgn.Biz.Entities;
using Privano.Neo.Zgn.Resources;

namespace Privano.Neo.Zgn.Biz
{
    using Settings = Privano.Neo.Zgn.DataAccess.Settings;
    public class SendFileSetting : BusinessLogic
    {
        /// <summary>
        /// Replaced by each of New, Edit, Copy and Delete; Save and nothing else reuses it, so one
        /// of those must have run first on this instance.
        /// </summary>
        private DataAccess.Settings _setting;
        /// <summary>
        /// Shared by schema callbacks and ValidateCheck and cleared at the start of each operation;
        /// ValidateCheck returns this same list object, so a later call empties a list an earlier
        /// caller may still hold.
        /// </summary>
        private ErrorList _errors;
        private Validation _validate;

        public SendFileSetting()
        {
            // isEntryCheck comes from BusinessLogic; Delete, Save and CheckLicense switch it off,
            // and only Delete sets it back, and only on success.
            isEntryCheck = true;
            _errors = new ErrorList();
            _validate = new Validation();
        }

        protected override void getSchemaValidationMessages(InvalidationTypeValues type, int line, int position, string elementName, string directoryName, string fileName, string message)
        {
            // Maps the schema element to a send-screen control name, falling back to the raw
            // element name when the mapping is empty; the column position becomes the error's
            // first field.
            var elementText = ZgnBiz.CreateControlName(elementName, ZgnBiz.SettingType.Send);
            _errors.Add(new ErrorInfo(position.ToString(), message, string.Empty, string.Empty, string.Empty,
                                                new string[] { string.IsNullOrEmpty(elementText) ? elementName : elementText }));
        }

        public Entity New(string user)
        {
            Logging.DebugBegan();
            Entity entity = null;
            _errors.Clear();
            _setting = new DataAccess.Settings(user);
            // The hook must be set before Validate so schema problems land in _errors;
            // InvalidationType is read afterwards to pick the branch.
            _setting.InvalidXmlMessage = getSchemaValidationMessages;
            _setting.Validate();

            // Any invalidation type other than None returns the collected errors and skips
            // loading.
            if (_setting.InvalidationType != InvalidationTypeValues.None)
            {
                entity = new ErrorEntity(_errors);
            }
            else
            {
                try
                {
                    var document = _setting.Load();
                    _setting.CreateFile(document, ZgnBiz.SettingType.Send.ToString());
                    entity = new SendFileSettingEntity(document, string.Empty);
                }
                catch (Exception ex)
                {
                    // The original exception is not kept as an inner exception; only its message
                    // text is passed into message 10202150 along with the user.
                    throw new Exception(getMessage("10202150", new string[] { user, ex.Message }));
                }
            }
            return entity;
        }

        public Entity Edit(string user, string file, bool isSchemaCheck)
        {
            Logging.DebugBegan();
            Entity entity = null;
            _errors.Clear();
            _setting = new DataAccess.Settings(user);
            // With isSchemaCheck false, Validate is skipped, and the branch below depends only on
            // the InvalidationType a fresh Settings carries.
            if (isSchemaCheck)
            {
                _setting.InvalidXmlMessage = getSchemaValidationMessages;
                _setting.Validate();
            }

            if (_setting.InvalidationType != InvalidationTypeValues.None)
            {
                entity = new ErrorEntity(_errors);
            }
            else
            {
                var common = Common.GetInstance();
                try
                {
                    // "Edit" sets the entity's mode; file names the send entry it targets.
                    entity = new SendFileSettingEntity(_setting.Load(), "Edit", file);
                }
                catch (Exception ex)
                {
                    // A load failure is logged as a warning under 10206305 with user, send/receive
                    // label, file and exception text; the same values fill Common with exit code
                    // 1, and only the fixed message is thrown.
                    Logging logger = new Logging();
                    logger.OperationID = "10206305";
                    logger.OperationStatus = Logging.OperationStatusType.Warning;
                    logger.OperationAppend(new string[] { user, _validate.CreateSendOrReceive(ZgnBiz.SettingType.Send.ToString()), file, ex.Message });
                    common.ExitCode = 1;
                    common.FixedMessage = getMessage(logger.OperationID);
                    common.VariableMessage = getVariableMessage(logger.OperationID,
                                                                new string[] { user, _validate.CreateSendOrReceive(ZgnBiz.SettingType.Send.ToString()), file, ex.Message });
                    common.Guidance = getGuidance(logger.OperationID);
                    throw new Exception(common.FixedMessage);
                }
            }
            return entity;
        }

        public Entity Copy(string user, string file, bool isSchemaCheck)
        {
            Logging.DebugBegan();
            Entity entity = null;
            _errors.Clear();
            _setting = new DataAccess.Settings(user);
            if (isSchemaCheck)
            {
                _setting.InvalidXmlMessage = getSchemaValidationMessages;
                _setting.Validate();
            }

            if (_setting.InvalidationType != InvalidationTypeValues.None)
            {
                entity = new ErrorEntity(_errors);
            }
            else
            {
                try
                {
                    var document = _setting.Load();
                    // Both queries are deferred and read the children of this FileType element,
                    // which can still be enumerated after it is detached below. zgnType1 keeps
                    // entries whose File equals file and whose SendOrReceive is "Send": with
                    // entries {A, Send}, {A, Receive} and {B, Send} and file "A", only {A, Send}
                    // matches.
                    var zgnTypes = document.Root.Element("FileType").Elements("ZenginFileType").Select(zgnType => zgnType);
                    var zgnType1 = document.Root.Element("FileType").Elements("ZenginFileType").Where(zgnType => zgnType.Element("File").Value.Equals(file) &&
                                                                                  zgnType.Element("SendOrReceive").Value.Equals(ZgnBiz.SettingType.Send.ToString()));
                    // Removing FileType and adding a new one holding the same entries places
                    // FileType as the last child of the root.
                    document.Root.Element("FileType").Remove();
                    document.Root.Add(new XElement("FileType", zgnTypes));

                    // zgnType1 is enumerated only when Copy consumes it.
                    _setting.Copy(document, zgnType1);
                    entity = new SendFileSettingEntity(document, "Copy", file);
                }
                catch (Exception ex)
                {
                    // A FileNotFoundException whose named file does exist gets message 10206305
                    // with exit code 1; every other failure, including a file that really is
                    // missing, gets 10206013 with exit code 2 and only user and exception text.
                    var common = Common.GetInstance();
                    var notFound = ex as FileNotFoundException;
                    if (notFound != null && File.Exists(notFound.FileName))
                    {
                        common.ExitCode = 1;
                        common.FixedMessage = getMessage("10206305");
                        common.VariableMessage = getVariableMessage("10206305",
                                                                    new string[] { user, _validate.CreateSendOrReceive(ZgnBiz.SettingType.Send.ToString()), file, ex.Message });
                        common.Guidance = getGuidance("10206305");
                        throw new Exception(common.FixedMessage);
                    }
                    else
                    {
                        common.ExitCode = 2;
                        common.FixedMessage = getMessage("10206013");
                        common.VariableMessage = getVariableMessage("10206013", new string[] { user, ex.Message });
                        common.Guidance = getGuidance("10206013");
                        throw new Exception(common.FixedMessage);
                    }
                }
            }
            return entity;
        }

        public bool Delete(string user, string file)
        {
            Logging.DebugBegan();
            bool result = false;
            // Switched off for the delete; because the reset at the end follows the try/catch, a
            // thrown exception leaves it false.
            isEntryCheck = false;
            try
            {
                _errors.Clear();
                _setting = new DataAccess.Settings(user);
                var document = _setting.Load();
                // Removes every send entry with this File, so duplicates all go, while receive
                // entries of the same name stay; if nothing matches, the unchanged document is
                // still saved and info 10206203 is still logged.
                document.Root.Element("FileType").Elements("ZenginFileType")
                    .Where(fileType => fileType.Element("File").Value.Equals(file) &&
                                       fileType.Element("SendOrReceive").Value.Equals(ZgnBiz.SettingType.Send.ToString()))
                    .Remove();

                _setting.Save(user, document);
                result = true;
                putInfo("10206203", new string[] { user, _validate.CreateSendOrReceive(ZgnBiz.SettingType.Send.ToString()), file });
            }
            catch(Exception ex)
            {
                putError("10206302", new string[] { user, _validate.CreateSendOrReceive(ZgnBiz.SettingType.Send.ToString()), file, ex.Message });
                // Unlike the other methods, the thrown text joins the fixed and variable messages
                // of 10206302 with a newline.
                throw new Exception(string.Format("{0}{1}{2}", getMessage("10206302"), Environment.NewLine,
                                                   getVariableMessage("10206302", new string[] { user, _validate.CreateSendOrReceive(ZgnBiz.SettingType.Send.ToString()), file, ex.Message })));
            }
            isEntryCheck = true;
            return result;
        }

        public override bool IsDifferent(Entity update, Entity current)
        {
            Logging.DebugBegan();
            var result = false;
            // Any difference in the serialized text of the two sources counts as a change; a null
            // source on either side throws.
            if (!update.GetSource().ToString().Equals(current.GetSource().ToString()))
            {
                result = true;
            }
            return result;
        }

        public ErrorList ValidateCheck(SendFileSettingEntity entity, string mode, bool isLoad, Entity treeEntity)
        {
            Logging.DebugBegan();
            _errors.Clear();

            // The duplicate-file, minimum text length and send data file checks run unless the
            // entity is being loaded for a mode other than Copy: isLoad true with "Edit" skips
            // them, isLoad true with "Copy" runs them.
            if (!isLoad || (isLoad && mode.Equals("Copy")))
            {
                _errors.AddRange(_validate.CheckDuplicateFile(entity, mode, false, treeEntity));
                _errors.AddRange(_validate.CheckTextLengthMinValue(entity, false));
                _errors.AddRange(_validate.CheckSendDataFile(entity, false));
            }
            // The remaining checks always run and append in this order, so the returned list
            // follows check order.
            _errors.AddRange(_validate.CheckRestriction(entity, Validation.RestrictionType.HalfAlphaOrDigit, true));
            _errors.AddRange(_validate.CheckRestriction(entity, Validation.RestrictionType.Name, false));
            _errors.AddRange(_validate.CheckNameBox(entity.User, entity.File, ZgnBiz.SettingType.Send));
            _errors.AddRange(_validate.CheckLength(entity.ZenginFileName, Validation.RestrictionType.LengthZenginFileName,
                                                                                                    entity.User, entity.File, ZgnBiz.SettingType.Send));
            _errors.AddRange(_validate.CheckLength(entity.FileAccessKey, Validation.RestrictionType.LengthFileAccessKey,
                                                                                                    entity.User, entity.File, ZgnBiz.SettingType.Send));
            _errors.AddRange(_validate.CheckLength(entity.FileSubInfo, Validation.RestrictionType.LengthFileSubInfo,
                                                                                                    entity.User, entity.File, ZgnBiz.SettingType.Send));
            _errors.AddRange(_validate.CheckValueArea(entity.RecordLength, Validation.RestrictionType.AreaRecordLength,
                                                                                                    entity.User, entity.File, ZgnBiz.SettingType.Send));
            _errors.AddRange(_validate.CheckValueArea(entity.TextLength, Validation.RestrictionType.AreaTextLength,
                                                                                                    entity.User, entity.File, ZgnBiz.SettingType.Send));
            _errors.AddRange(_validate.CheckRestriction(entity, Validation.RestrictionType.AbsolutePath, false));
            _errors.AddRange(_validate.CheckRestriction(entity, Validation.RestrictionType.HexaDecimal, true));
            _errors.AddRange(_validate.CheckRestriction(entity, Validation.RestrictionType.Decimal, true));
            _errors.AddRange(_validate.CheckRestriction(entity, Validation.RestrictionType.Indispensability, false));

            return _errors;
        }

        public ErrorList Save(Entity entity)
        {
            Logging.DebugBegan();
            var errors = new ErrorList();
            isEntryCheck = false;
            string user = string.Empty;
            string fileType = string.Empty;
            string file = string.Empty;
            var common = Common.GetInstance();

            try
            {
                user = ((SendFileSettingEntity)entity).User;
                fileType = _validate.CreateSendOrReceive(ZgnBiz.SettingType.Send.ToString());
                file = ((SendFileSettingEntity)entity).File;

                // A full disk is reported through the returned list as an "IO" error with exit
                // code 7 instead of being thrown, and nothing is written.
                if (common.CheckDiskFull())
                {
                    var additionalMessage = getDialogMessage("DiskFull");
                    putError("10206304", new string[] { user, fileType, file, additionalMessage });
                    common.ExitCode = 7;
                    common.FixedMessage = getMessage("10206304");
                    common.VariableMessage = getVariableMessage("10206304", new string[] { user, fileType, file, additionalMessage });
                    common.Guidance = getGuidance("10206304");
                    errors.Add(new ErrorInfoEx("IO", string.Format("{0}{1}{2}", common.FixedMessage, Environment.NewLine, common.VariableMessage)));
                    return errors;
                }
                else
                {
                    // The entity's document is passed through the XSL from the namespace
                    // resources, and the transformed output, not the entity's own document, is
                    // what gets saved.
                    var document = (XDocument)((SendFileSettingEntity)entity).GetSource();
                    var transform = new XslCompiledTransform();
                    Stream xslStream = ZgnBiz.GetStreamFromNamespaceResources(Index.FileXSL);
                    // Rewinds the resource stream so XmlReader reads it from the start.
                    xslStream.Seek(0L, SeekOrigin.Begin);
                    using (XmlReader xslReader = XmlReader.Create(xslStream))
                    {
                        transform.Load(xslReader);
                    }
                    using (var output = new MemoryStream())
                    {
                        transform.Transform(new XPathDocument(document.CreateReader()), null, output);
                        // Transform leaves the stream at its end, so it must be rewound before
                        // XDocument.Load reads it.
                        output.Seek(0L, SeekOrigin.Begin);
                        _setting.Save(user, XDocument.Load(XmlReader.Create(output)));
                    }
                    putInfo("10206301", new string[] { user, fileType, file });
                    // Guidance is not set on success, so any earlier value on Common stays.
                    common.ExitCode = 0;
                    common.FixedMessage = getMessage("10206301");
                    common.VariableMessage = getVariableMessage("10206301", new string[] { user, fileType, file });
                }
            }
            catch (Exception ex)
            {
                // Any failure, including a failed cast of entity, logs 10206304, sets exit code 7
                // and throws the fixed message; if the cast fails, user and file are still empty
                // in the message.
                putError("10206304", new string[] { user, fileType, file, ex.Message });
                common.ExitCode = 7;
                common.FixedMessage = getMessage("10206304");
                common.VariableMessage = getVariableMessage("10206304", new string[] { user, fileType, file, ex.Message });
                common.Guidance = getGuidance("10206304");
                throw new Exception(common.FixedMessage);
            }
            return errors;
        }

        public ErrorList CheckLicense(Entity entity)
        {
            Logging.DebugBegan();
            var errors = new ErrorList();
            isEntryCheck = false;
            string user = string.Empty;
            string fileType = string.Empty;
            string file = string.Empty;

            try
            {
                user = ((SendFileSettingEntity)entity).User;
                fileType = _validate.CreateSendOrReceive(ZgnBiz.SettingType.Send.ToString());
                file = ((SendFileSettingEntity)entity).File;

                // A missing setting function adds one 10206304 error carrying the license's
                // additional message; exceptions become the same kind of error instead of being
                // thrown, so callers see only the list.
                License license = new License();
                string licenseMode = string.Empty;
                string additionalMessage = string.Empty;
                if (!license.IsActivateFunctionCheck(License.FunctionMode.Setting, out licenseMode, out additionalMessage))
                {
                    putError("10206304", new string[] { user, fileType, file, additionalMessage });
                    errors.Add(new ErrorInfoEx(getMessage("10206304", new string[] { user, fileType, file, additionalMessage })));
                }
            }
            catch (Exception ex)
            {
                putError("10206304", new string[] { user, fileType, file, ex.Message });
                errors.Add(new ErrorInfoEx(getMessage("10206304", new string[] { user, fileType, file, ex.Message })));
            }

            return errors;
        }

        /// <summary>
        /// 対象項目の入力可/不可を切り替えます。
        /// </summary>
        /// <param name="targetText">制御する対象項目</param>
        /// <param name="targetValue">入力可/不可を判定するための値</param>
        public void EnableFileSubInfo(TextBox targetText, string targetValue)
        {
            Logging.DebugBegan();
            try
            {
                // Reads the eleventh character (index 10) and enables the box only when it parses
                // to 1: "00000000001" enables it and "00000000000" disables it. A value shorter
                // than eleven characters, or null, throws; the exception is caught and logged, and
                // Enabled is left unchanged.
                targetText.Enabled = Common.TryParseInt(targetValue.Substring(10, 1)) == 1;
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }
        }
    }
}
