/*
 * Builds the file maintenance data for two protocols, JXC and ZGN, and cancels one selected
 * receive entry. Edit reads each protocol's receive file through FileMaintenanceDa, falling back
 * to a schema-only DataSet when nothing is read. It tags every row with its protocol and merges
 * both sets. It then derives a sorted ReturnReceiveInformation table of entries still in progress
 * and returns it inside a FileMaintenanceEntity. Save takes that entity back with a user and
 * receive-data file name, and runs its checks in order: file exists, process not running, state
 * unchanged. It then marks the row Cancelled and rewrites the user's file, passing the selected
 * flow name to the checks through the FlowName field.
 */
using Privano.Neo.Afp.DataAccess;
using Privano.Neo.Afp.Biz.Entities;
using Privano.Neo.Base.BusinessLogics.Entities;
using Privano.Neo.Base.DataAccesses;
using System;
using System.Data;
using System.Diagnostics;
using System.IO;

namespace Privano.Neo.Afp.Biz
{
    /// <summary>
    /// Business logic for the file maintenance screen: Edit builds the data to show and Save
    /// cancels one entry from it.
    /// </summary>
    public class FileMaintenanceBiz : AfpBiz
    {
        /// <summary>
        /// One Logging instance reused by every OperationLog call; each call overwrites its time,
        /// ID and status before appending, so an entry depends on that order.
        /// </summary>
        Logging _neoLog = new Logging();
        /// <summary>
        /// Flow name of the row selected in the last Save, read by the check methods' logs and
        /// messages. It starts empty and is never reset, so a Save that finds no matching row keeps
        /// the previous value.
        /// </summary>
        string FlowName = string.Empty;

        #region -- コンストラクタ --

        /// <summary>
        /// コンストラクタです。
        /// </summary>
        public FileMaintenanceBiz() { }

        #endregion -- コンストラクタ --

        /// <summary>
        /// 転送管理情報ファイルを読み込み返信管理ファイルテーブルに取り込む処理を行います。
        /// </summary>
        /// <returns>転送管理情報Entity</returns>
        public override Privano.Neo.Base.BusinessLogics.Entities.Entity Edit()
        {
            Logging.DebugBegan();

            try
            {
                //データセットオブジェクトの生成
                DataSet JxcReadDs = new DataSet();
                DataSet ZgnReadDs = new DataSet();
                FileMaintenanceDa fileMaintenanceDa;
                string[] arrStateWord;

                #region 受信管理ファイル(neo-jxc.xml)情報読込

                //FileMaintenanceDaのインスタンスを生成する。
                fileMaintenanceDa = new FileMaintenanceDa(Common.Protocol.JXC.ToString());

                //受信管理ファイル(neo-jxc.xml)情報読込
                fileMaintenanceDa.Read(JxcReadDs);

                // When Read leaves the DataSet without tables, it is built from
                // ReceiveInformation.xsd so the code below can still address the
                // ReceiveInformation table with no data.
                if (JxcReadDs.Tables.Count <= 0)
                {
                    string ReceiveInformationXml = XsdAccess.GetSchema("ReceiveInformation.xsd");
                    Privano.Neo.Base.DataAccesses.DataAccess dataAccess = new Privano.Neo.Base.DataAccesses.DataAccess(ReceiveInformationXml);
                    dataAccess.Create(JxcReadDs, ReceiveInformationXml);
                    FileMaintenanceDa.NameReceiveInformation(JxcReadDs);
                }

                //プロトコルテーブル作成処理
                JxcReadDs.Tables["ReceiveInformation"].Columns.Add("Protocol", typeof(string));
                // Every JXC row is tagged with its protocol so the rows stay distinguishable after
                // the ZGN rows are merged in below.
                foreach (DataRow dr in JxcReadDs.Tables["ReceiveInformation"].Rows)
                {
                    dr["Protocol"] = Common.Protocol.JXC.ToString();
                }

                #endregion 受信管理ファイル(neo-jxc.xml)情報読込

                #region 受信管理ファイル(neo-zgn.xml)情報読込

                // The same variable is reused for ZGN, so every later call on fileMaintenanceDa
                // (GetStateWord, SendOrReceive, the protocol names) goes to the ZGN instance.
                fileMaintenanceDa = new FileMaintenanceDa(Common.Protocol.ZGN.ToString());

                //受信管理ファイル(neo-zgn.xml)情報読込
                fileMaintenanceDa.Read(ZgnReadDs);

                // Same fallback as for JXC, so the ReceiveInformation table exists for the
                // Protocol column and the merge.
                if (ZgnReadDs.Tables.Count <= 0)
                {
                    string ReceiveInformationXml = XsdAccess.GetSchema("ReceiveInformation.xsd");
                    Privano.Neo.Base.DataAccesses.DataAccess dataAccess = new Privano.Neo.Base.DataAccesses.DataAccess(ReceiveInformationXml);
                    dataAccess.Create(ZgnReadDs, ReceiveInformationXml);
                    FileMaintenanceDa.NameReceiveInformation(ZgnReadDs);
                }

                //プロトコルテーブル作成処理
                ZgnReadDs.Tables["ReceiveInformation"].Columns.Add("Protocol", typeof(string));
                // Every ZGN row is tagged the same way; both tables carry the Protocol column
                // before merging.
                foreach (DataRow dr in ZgnReadDs.Tables["ReceiveInformation"].Rows)
                {
                    dr["Protocol"] = Common.Protocol.ZGN.ToString();
                }

                #endregion 受信管理ファイル(neo-zgn.xml)情報読込

                // From here on JxcReadDs is the single DataSet holding both protocols'
                // ReceiveInformation rows, each still marked by its Protocol value.
                JxcReadDs.Merge(ZgnReadDs);

                #region 返信管理ファイル読込

                //返信管理ファイルテーブル定義取得処理
                arrStateWord = fileMaintenanceDa.GetStateWord();

                // Clone copies columns but no rows, so ReturnReceiveInformation starts empty with
                // ReceiveInformation's columns, including Protocol, and is added to JxcReadDs so
                // it travels in the returned entity.
                DataTable ReturnReceiveInformation = JxcReadDs.Tables["ReceiveInformation"].Clone();
                ReturnReceiveInformation.TableName = "ReturnReceiveInformation";
                JxcReadDs.Tables.Add(ReturnReceiveInformation);
                // The five display columns are appended in this order, making ProtocolName the
                // last column; the copy loop below relies on that.
                JxcReadDs.Tables["ReturnReceiveInformation"].Columns.Add("Status", typeof(string));
                JxcReadDs.Tables["ReturnReceiveInformation"].Columns.Add("Flow", typeof(string));
                JxcReadDs.Tables["ReturnReceiveInformation"].Columns.Add("InputDataFileName", typeof(string));
                JxcReadDs.Tables["ReturnReceiveInformation"].Columns.Add("SendOrReceiveType", typeof(string));
                JxcReadDs.Tables["ReturnReceiveInformation"].Columns.Add("ProtocolName", typeof(string));

                // A second empty table with the same columns collects the rows unsorted; they
                // reach ReturnReceiveInformation only after sorting.
                DataTable newReturnReceiveInformation = JxcReadDs.Tables["ReturnReceiveInformation"].Clone();

                DataView viewReceiveInformation = new DataView(JxcReadDs.Tables["ReceiveInformation"]);
                // Only rows whose State is neither Processed nor Cancelled are shown; a Suspended
                // row passes and is marked in the Status column below.
                viewReceiveInformation.RowFilter = Utility.QualifyWhereCondition("State NOT IN ( '{0}','{1}' )",
                                                                    new string[] { "Processed",
                                                                                   "Cancelled"});
                foreach (DataRowView dataRowView in viewReceiveInformation)
                {
                    //受信中,送信中のものを対象とします
                    DataRow newDataRow = newReturnReceiveInformation.NewRow();
                    // The loop stops one short of the column count, skipping the last column,
                    // ProtocolName, which is set after it; the other four added columns are
                    // skipped by name.
                    for (int i = 0; i < newDataRow.Table.Columns.Count - 1; i++)
                    {
                        string columnName = newDataRow.Table.Columns[i].ColumnName;
                        //追加項目については別途処理
                        if (!(columnName.Equals("Status")
                            || columnName.Equals("Flow")
                            || columnName.Equals("InputDataFileName")
                            || columnName.Equals("SendOrReceiveType")
                            || columnName.Equals("ProtocolName")))
                        {
                            if (columnName.Equals("SendOrReceive"))
                            {
                                newDataRow[columnName] = dataRowView[columnName];
                                // SendOrReceiveType takes the value read back from the data access
                                // object's SendOrReceive property after assigning the row's text,
                                // so it holds whatever that property yields rather than the raw
                                // column.
                                fileMaintenanceDa.SendOrReceive = dataRowView[columnName].ToString();
                                newDataRow["SendOrReceiveType"] = fileMaintenanceDa.SendOrReceive;
                            }
                            else
                                newDataRow[columnName] = dataRowView[columnName];
                        }
                    }
                    //ステータスはデフォルト通常とする
                    string[] arrState = { "Suspended" };
                    // Status defaults to the Normal word from GetStateWord and becomes the
                    // Suspended word only when State equals Suspended exactly; both words are
                    // picked by index from arrStateWord.
                    newDataRow["Status"] = arrStateWord[(int)FileMaintenanceDa.specifiedStateIndex.Normal];
                    foreach (string state in arrState)
                    {
                        if (dataRowView["State"].ToString().Equals(state))
                            newDataRow["Status"] = arrStateWord[(int)FileMaintenanceDa.specifiedStateIndex.Suspended];
                    }

                    //フロー名
                    newDataRow["Flow"] = this.getNameByUserFile( dataRowView["Protocol"].ToString(), newDataRow["User"].ToString(), newDataRow["File"].ToString(), newDataRow["SendOrReceive"].ToString());

                    //入力データファイル名
                    string[] arrDataFileName = {"MergedDataFileName",
                                                "TransferredDataFileName",
                                                "DecompressedDataFileName",
                                                "ReceiveDataFileName"};
                    // The first non-empty name wins, in the order merged, transferred,
                    // decompressed, received. For example, with MergedDataFileName empty and
                    // TransferredDataFileName set to a.dat, a.dat is stored and the loop stops. If
                    // all four are empty the column stays empty.
                    newDataRow["InputDataFileName"] = string.Empty;
                    foreach (string dataFileName in arrDataFileName)
                    {
                        if (!dataRowView[dataFileName].Equals(string.Empty))
                        {
                            newDataRow["InputDataFileName"] = dataRowView[dataFileName];
                            break;
                        }
                    }
                    //プロトコル名
                    if (dataRowView["Protocol"].Equals(Common.Protocol.JXC.ToString()))
                    {
                        // Rows whose Protocol matches neither value keep ProtocolName unset.
                        newDataRow["ProtocolName"] = fileMaintenanceDa.JXCProtocol;
                    }
                    else if (dataRowView["Protocol"].Equals(Common.Protocol.ZGN.ToString()))
                    {
                        newDataRow["ProtocolName"] = fileMaintenanceDa.ZGNProtocol;
                    }

                    newReturnReceiveInformation.Rows.Add(newDataRow);
                }

                DataView sortReturnFileRow = new DataView(newReturnReceiveInformation);
                // Status ascending orders rows by the text of the state words, not by their index.
                // Within one status, SendOrReceive sorts descending, then ReceiveDataFileName
                // ascending; for example, a.dat comes before b.dat when the other two keys are
                // equal.
                sortReturnFileRow.Sort = "Status Asc, SendOrReceive Desc, ReceiveDataFileName Asc";

                foreach (DataRowView dataRowView in sortReturnFileRow)
                {
                    DataRow newDataRow = JxcReadDs.Tables["ReturnReceiveInformation"].NewRow();
                    // Unlike the first copy, every column is copied here, since the sorted rows
                    // already hold all values including ProtocolName.
                    for (int i = 0; i < newDataRow.Table.Columns.Count; i++)
                    {
                        string columnName = newDataRow.Table.Columns[i].ColumnName;
                        newDataRow[columnName] = dataRowView[columnName];
                    }
                    JxcReadDs.Tables["ReturnReceiveInformation"].Rows.Add(newDataRow);
                }

                #endregion 返信管理ファイル読込

                // The entity carries ReceiveInformation in all states plus the filtered, sorted
                // ReturnReceiveInformation, which Save later reads back.
                return new FileMaintenanceEntity(JxcReadDs);
            }
            catch (Exception e)
            {
                // Any failure while reading or building is logged with the exception message, and
                // an empty entity is returned instead of throwing.
                OperationLog(Logging.OperationStatusType.FAIL, "10106001", e.Message);
                return new FileMaintenanceEntity();
            }

        }

        /// <summary>
        /// 転送管理情報から受信処理
        /// </summary>
        /// <param name="entity">転送管理情報Entity</param>
        /// <param name="user">ユーザー</param>
        /// <param name="receiveDataFileName">受付データファイル名</param>
        /// <param name="inputDataFileName">入力データファイル名</param>
        /// <param name="protocol">プロトコル名</param>
        /// <returns></returns>
        public ErrorList Save(Privano.Neo.Base.BusinessLogics.Entities.Entity entity, string user, string receiveDataFileName, string inputDataFileName, string protocol)
        {
            Logging.DebugBegan();
            // errorList is replaced by each check's result below, so a returned list holds errors
            // from one step only.
            ErrorList errorList = new ErrorList();
            Privano.Neo.Base.DataAccesses.DataAccess dataAccess = new Privano.Neo.Base.DataAccesses.DataAccess();

            FileMaintenanceDa freadDa = new FileMaintenanceDa(protocol);
            // The file is user.xml in the given protocol's Location folder; for example, user U01
            // gives Location\U01.xml. These lines sit outside the try block, so their failures are
            // not caught below.
            string fileName = user + ".xml";
            string filePath = string.Format("{0}\\{1}", freadDa.Location, fileName);

            try
            {
                #region データチェック

                DataSet readDs = new DataSet();
                // ds is the DataSet Edit built, whose ReturnReceiveInformation reflects what was
                // shown on screen.
                DataSet ds = (DataSet)entity.GetSource();

                ////受信管理ファイルの存在確認
                if (!File.Exists(filePath))
                {
                    OperationLog(Logging.OperationStatusType.FAIL, "10106008", filePath);
                    errorList.Add(new ErrorInfo(string.Empty, GetMessage("10106008", filePath), "10106008"));
                    return errorList;
                }

                #region 受信係で残っている情報かチェック

                //転送管理ファイル読込
                freadDa.Read(readDs);

                //選択ユーザー・データファイルのフロー名取得
                DataView dataView = new DataView(ds.Tables["ReturnReceiveInformation"]);
                // The selected row's Flow is stored in FlowName before the checks so their
                // messages can name the flow; only the first matching row is used.
                dataView.RowFilter = Utility.QualifyWhereCondition("User IN ('{0}') AND ReceiveDataFileName IN ('{1}')",
                                                                    new string[] { user,
                                                                                   receiveDataFileName});
                foreach (DataRowView retRow in dataView)
                {
                    this.FlowName = retRow["Flow"].ToString();
                    break;
                }

                //Step1-1：年間版管理プログラム状態確認
                errorList = this.CheckAfpStatusConfirmation(inputDataFileName);
                // Each check returns early with its own errors, so the state check runs only after
                // the process check passes, and nothing is written unless both pass.
                if (errorList.Count > 0)
                    return errorList;

                ////Step1-2：受信管理ファイル状態確認
                errorList = this.CheckReceptionInfoFileStatus(entity, readDs, receiveDataFileName, inputDataFileName);
                if (errorList.Count > 0)
                    return errorList;

                #endregion 受信係で残っている情報かチェック

                #endregion データチェック

                #region ユーザー削除

                //選択された情報を取消に更新する。
                dataView = new DataView(readDs.Tables["ReceiveInformation"]);
                // The selected row in the freshly read file is marked Cancelled; dataView[0]
                // throws when no row matches, which ends in the catch block. Edit's filter hides
                // this row the next time it runs.
                dataView.RowFilter = Utility.QualifyWhereCondition("{0} = '{1}'",
                                                                     new string[] { "ReceiveDataFileName",
                                                                                    receiveDataFileName});
                //選択行の状態を差し替える
                dataView[0]["State"] = "Cancelled";
                
                //新規DataSetを作成する
                DataSet cloneDataSet = readDs.Clone();
                
                //ユーザーの行を新規DataSetにコピーする
                dataView = new DataView(readDs.Tables["ReceiveInformation"]);
                // Clone copies structure only, so this user's rows are copied column by column.
                // The written file holds just the ReceiveInformation rows whose USER matches,
                // including the Cancelled change, with any other tables empty.
                dataView.RowFilter = Utility.QualifyWhereCondition("{0} = '{1}'",
                                                                    new string[] { "USER" ,user});
                foreach (DataRowView selectedRow in dataView)
                {
                    DataRow newCloneDataRow = cloneDataSet.Tables["ReceiveInformation"].NewRow();
                    for (int i = 0; i < newCloneDataRow.Table.Columns.Count; i++)
                    {
                        string columnName = newCloneDataRow.Table.Columns[i].ColumnName;
                        newCloneDataRow[columnName] = selectedRow[columnName];
                    }
                    cloneDataSet.Tables["ReceiveInformation"].Rows.Add(newCloneDataRow);
                }

                //受信管理ファイル保存
                ((Privano.Neo.Base.DataAccesses.DataAccess)freadDa).Write(cloneDataSet, filePath);

                // The success entry is logged only after the file has been written.
                OperationLog(Logging.OperationStatusType.INFO, "10106002", this.FlowName, inputDataFileName);

                dataView.Dispose();
                readDs.Dispose();

                #endregion ユーザー削除
            }
            catch (Exception e)
            {
                // Any exception inside the try is logged with the file path and returned as error
                // 10106003 naming the flow and input file.
                OperationLog(Logging.OperationStatusType.FAIL, "10106003", filePath, e.Message);
                errorList.Add(new ErrorInfo(string.Empty, GetMessage("10106003", this.FlowName, inputDataFileName, e.Message), "10106003"));
            }

            // Reaching here with an empty list means the entry was cancelled and the file
            // rewritten.
            return errorList;
        }

        #region -- メソッド --

        /// <summary>
        /// 年間版管理プログラム起動状態をチェックします。
        /// </summary>
        /// <param name="inputDataFileName">入力データファイル名</param>
        /// <returns>エラーリスト</returns>
        private ErrorList CheckAfpStatusConfirmation(string inputDataFileName)
        {
            Logging.DebugBegan();
            ErrorList errorList = new ErrorList();
            // Any local process with this name makes the cancellation fail with 10106006, using
            // the FlowName set by Save.
            try
            {
                //年間版管理プログラム起動状態チェック（チェック処理）
                if (Process.GetProcessesByName("NeoAfp").Length != 0)
                {
                    OperationLog(Logging.OperationStatusType.FAIL, "10106006", new string[] { FlowName, inputDataFileName });
                    errorList.Add(new ErrorInfo(string.Empty, GetMessage("10106006", new string[] { FlowName, inputDataFileName }), "10106006"));
                    return errorList;
                }
            }
            catch (Exception)
            {
                //年間版管理プログラム起動状態チェック（プロセス取得に失敗）
                errorList.Add(new ErrorInfo(string.Empty, GetMessage("10106007"), "10106007"));
                // If the process list cannot be read, the result is error 10106007, so Save stops
                // as well.
                return errorList;
            }
            return errorList;
        }

        /// <summary>
        ///受信管理ファイル状態を確認しチェックを行います。
        /// </summary>
        /// <param name="entity">コントロールが保持しているEntity</param>
        /// <param name="ds">画面に表示されている情報のDataSet</param>
        /// <param name="receiveDataFileName">受付データファイル名</param>
        /// <param name="inputDataFileName">入力データファイル受信名</param>
        /// <returns></returns>
        private ErrorList CheckReceptionInfoFileStatus(Privano.Neo.Base.BusinessLogics.Entities.Entity entity, DataSet ds, string receiveDataFileName, string inputDataFileName)
        {
            ErrorList errorList = new ErrorList();
            try
            {
                FileMaintenanceDa fmDa = new FileMaintenanceDa();

                //更新用データフィルタリング
                DataView updateDataView = new DataView(((DataSet)entity.GetSource()).Tables["ReturnReceiveInformation"]);
                updateDataView.RowFilter = Utility.QualifyWhereCondition("ReceiveDataFileName IN ('{0}')",
                                                                            new string[] { receiveDataFileName});
                // status is the State held in the entity for the selected file, the state seen
                // when Edit built the screen data.
                string status = updateDataView[0]["State"].ToString();

                DataView dataView = new DataView(ds.Tables["ReceiveInformation"]);
                // The same file's State is looked up in the DataSet just read from disk, for
                // comparison with the screen's value.
                dataView.RowFilter = Utility.QualifyWhereCondition("{0} = '{1}'",
                                                                    new string[] { "ReceiveDataFileName",
                                                                                   receiveDataFileName});
                //受付データファイル名が存在し、画面内の状態が最新のものであれば処理を続けます。
                if (!dataView[0]["State"].ToString().Equals(status))
                {
                    // A mismatch means the file changed after the screen was built; for example,
                    // Suspended in the entity but Processed in the file gives 10106004, and Save
                    // writes nothing.
                    OperationLog(Logging.OperationStatusType.FAIL, "10106004", this.FlowName, inputDataFileName);
                    errorList.Add(new ErrorInfo(string.Empty, GetMessage("10106004", this.FlowName, inputDataFileName), "10106004"));
                    return errorList;
                }

            }
            catch (Exception e)
            {
                //受信管理ファイルの確認
                OperationLog(Logging.OperationStatusType.FAIL, "10106005", this.FlowName, inputDataFileName, e.Message);
                // An exception, such as no row for receiveDataFileName making an index of 0 throw,
                // is reported as 10106005 with the exception message.
                errorList.Add(new ErrorInfo(string.Empty, GetMessage("10106005", this.FlowName, inputDataFileName, e.Message), "10106005"));
                return errorList;
            }
            return errorList;
        }

        /// <summary>
        /// 操作ログを出力します。
        /// </summary>
        /// <param name="state">ステータス</param>
        /// <param name="logId">ログメッセージID</param>
        /// <param name="messages">メッセージ引数</param>
        private void OperationLog(Logging.OperationStatusType state, string logId, params string[] messages)
        {
            Logging.DebugBegan();
            // Time, ID and status are set on the shared logger before OperationAppend writes the
            // entry with the message arguments.
            this._neoLog.OperationDatetime = DateTime.Now;
            this._neoLog.OperationID = logId;
            this._neoLog.OperationStatus = state;

            // Exceptions from OperationAppend are ignored, so a logging failure does not interrupt
            // the caller's error handling.
            try
            {
                this._neoLog.OperationAppend(messages);
            }
            catch
            { }
        }

        /// <summary>
        /// メッセージを取得します。
        /// </summary>
        /// <param name="messageID">メッセージID</param>
        /// <param name="messages">メッセージ表示拡張情報</param>
        /// <returns>メッセージ情報</returns>
        private string GetMessage(string messageID, params string[] messages)
        {
            Logging.DebugBegan();
            string Message = string.Empty;
            // MessageID is set first because the fixed and variable parts are then read from
            // StaticData.GetCommon() for that ID, the variable part filled from the message
            // arguments.
            try
            {
                //メッセージ情報インスタンスを生成
                StaticData.GetCommon().MessageID = messageID;

                // メッセージ取得
                Message = StaticData.GetCommon().GetFixedMessage() + StaticData.GetCommon().GetVariableMessage(messages);
                
            }
            catch
            { }
            // Any exception leaves Message empty, so callers may get an empty error text but no
            // exception.
            return Message;
        }

        #endregion -- メソッド --
    }
}
