/*
 * Provides data access for the transfer data folder: it reads the XML files in one protocol folder
 * into a DataSet and writes a DataSet back together with its schema. After reading, the
 * receive-information table is renamed to TN_RI; before writing, it is renamed back to
 * ParameterClass.TableNameReceiveInformation. This lets callers work with TN_RI while the file
 * keeps its own table name. The class also maps resource keys to display text for states and
 * send/receive kinds, using the Resources.Index resources of this assembly.
 */
using System;
using System.IO;
using System.Data;
using System.Reflection;
using System.Resources;

using Privano.Neo.Base.DataAccesses;

namespace Privano.Neo.Afp.DataAccess
{
    public class FileMaintenanceDa : Base.DataAccesses.DataAccess
    {
        #region DataMember
        
        /// <summary>
        /// These are the table and column names that callers use to address the DataSet filled by
        /// Read.
        /// </summary>
        public const string TN_RI = "ReceiveInformation";
        public const string TN_RRI = "ReturnReceiveInformation";
        public const string ColumnStatus = "Status";
        public const string ColumnProtocol = "Protocol";
        public const string ColumnState = "State";
        public const string ColumnFlow = "Flow";
        public const string ColumnInputDataFileName = "InputDataFileName";
        public const string ColumnSOR = "SendOrReceive";
        public const string ColumnProtocolName = "ProtocolName";
        public const string ColumnSORType = "SendOrReceiveType";
        public const string ColumnFile = "File";
        public const string ColumnUser = "User";
        /// <summary>
        /// 表示場所, フィルターをコンストラクター作成時に決定
        /// </summary>
        /// <remarks>
        /// 変えるパターンを考えていない
        /// </remarks>
        private string _dir;
        private string _filter;
        /// <summary>
        /// Holds the resource key stored by the SendOrReceive setter; the getter turns this key
        /// into display text.
        /// </summary>
        private string SEND_OR_RECEIVE;
        private string _ZGNProtocol;
        private string _JXCProtocol;
        #endregion

        #region Property

        /// <summary>
        /// 転送データファイルの格納場所
        /// </summary>
        public string Location
        {
            get { return _dir; }
        }

        /// <summary>
        /// 送受信の種類
        /// </summary>
        /// <remarks>
        /// 並びはResources.Index参照
        /// </remarks>
        public string SendOrReceive
        {
            // Returns the resource text for the stored key, or an empty string when the lookup
            // throws.
            get { return GetSendOrReceive(SEND_OR_RECEIVE); }
            set { SEND_OR_RECEIVE = value.ToString(); }
        }
        public string ZGNProtocol
        {
            get { return _ZGNProtocol; }
        }
        public string JXCProtocol
        {
            get { return _JXCProtocol; }
        }
        #endregion

        #region Interface
        /// <summary>
        /// 格納ファイルのデータファイル名を読込む
        /// </summary>
        /// <param name="ds">出力先データセット</param>
        public void Read(DataSet ds)
        {
            Logging.DebugBegan();
            
            try
            {
                // A missing folder leaves ds unfilled, but the table rename below still runs.
                if (Directory.Exists(_dir))
                {
                    Read(ds, _dir, _filter);
                }
                NameReceiveInformation(ds);
            }
            catch (Exception ex)
            {
                throw ex;
            }

        }

        /// <summary>
        /// 受信情報ファイルの表（ReceiveInformationDa の名前 ParameterClass.TableNameReceiveInformation）を、
        /// 転送管理が読む名前 TN_RI にします。Write はファイルの名前に戻して書きます。
        /// </summary>
        public static void NameReceiveInformation(DataSet ds)
        {
            // Renames only when TN_RI is not already present, so calling this twice changes
            // nothing and never clashes with an existing TN_RI table.
            if (ds.Tables.Contains(ParameterClass.TableNameReceiveInformation) && !ds.Tables.Contains(TN_RI))
                ds.Tables[ParameterClass.TableNameReceiveInformation].TableName = TN_RI;
        }

        public override void Write(DataSet ds, string path)
        {
            Logging.DebugBegan();

            try
            {
                // This rename changes the caller's DataSet, so after Write the table no longer
                // answers to TN_RI until NameReceiveInformation runs again.
                if (ds.Tables.Contains(TN_RI)) ds.Tables[TN_RI].TableName = ParameterClass.TableNameReceiveInformation;
                // Writing the schema into the file lets it be read back with its column types.
                ds.WriteXml(path, XmlWriteMode.WriteSchema);
            }
            catch (Exception ex)
            {
                throw ex;
            }
           
            
        }

        /// <summary>GetStateWord の並び（0 = 通常（未処理）、1 = 処理停止）。</summary>
        public enum specifiedStateIndex { Normal = 0, Suspended = 1 }

        /// <summary>
        /// 状態に対応する文字列の配列で返す
        /// </summary>
        /// <returns>文字列の配列</returns>
        /// <remarks>内容はResourcesから取得。</remarks>
        public string[] GetStateWord()
        {
            Logging.DebugBegan();
            try
            {
                Assembly currentAssembly = Assembly.GetExecutingAssembly();
                string o = "Privano.Neo.Afp.DataAccess.Resources.Index";

                //状態取得
                string[] states = { "AfpFmtUn", "AfpFmtTb" };

                string[] temp = new string[2];
                int i = 0;
                foreach (var item in states)
                {
                    ResourceManager rm =
                        new ResourceManager(o, currentAssembly);

                    // A key that is missing from the resources yields null in that slot.
                    temp[i] = rm.GetString(item);
                    i++;
                }
                return temp;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        private string GetSendOrReceive(string division)
        {
            string rv = string.Empty;
            try
            {
                Assembly currentAssembly = Assembly.GetExecutingAssembly();
                rv = new ResourceManager("Privano.Neo.Afp.DataAccess.Resources.Index", currentAssembly).GetString(division);
            }
            catch (Exception ex)
            {
                // Lookup failures are only logged; the property then shows an empty string.
                Logging.DebugException(ex);
            }
            return rv;
        }

        #endregion

        #region Constructor

        public FileMaintenanceDa()
        {
            _dir = string.Format(@"{0}\{1}",Common.GetNeoRoot(),@"Data\JX");
            _filter = "*.xml";

            _ZGNProtocol = Resources.Index.ZGNProtocol.ToString();
            _JXCProtocol = Resources.Index.JXCProtocol.ToString();
        }

        public FileMaintenanceDa(string protocol)
        {
            // Compares against the enum member names, so the match is case-sensitive; any other
            // protocol leaves _dir null, and Read then skips the folder scan because
            // Directory.Exists returns false for null.
            if (protocol.Equals(Common.Protocol.JXC.ToString()))
            {
                _dir = string.Format(@"{0}\{1}", Common.GetNeoRoot(), @"Data\JX");
            }
            else if (protocol.Equals(Common.Protocol.ZGN.ToString()))
            {
                _dir = string.Format(@"{0}\{1}", Common.GetNeoRoot(), @"Data\ZGN");
            }


            _filter = "*.xml";

            _ZGNProtocol = Resources.Index.ZGNProtocol.ToString();
            _JXCProtocol = Resources.Index.JXCProtocol.ToString();
        }
        #endregion

    }

}
