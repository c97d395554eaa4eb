/*
 * Serves as the shared base for application-flow business logic. It owns the data-access object,
 * stamps log output with a relation ID, and resolves a setting name from the index document that
 * da returns. The constructor creates the AfpDa and registers the schema-validation callback, so
 * da is ready before derived code uses it. Name lookups scan the index's Setting elements and
 * return the Name of the first one whose fields match, or an empty string.
 */
using Privano.Neo.Afp.DataAccess;
using static Privano.Neo.Common;
using Privano.Neo.Afp.DataAccess.ClassesV1;
using Privano.Neo.Base.BusinessLogics;
using Privano.Neo.Base.DataAccesses;
using System;
using System.Linq;

namespace Privano.Neo.Afp.Biz
{
    public class AfpBiz : BusinessLogic
    {
        protected AfpDa da;

        protected const string NO_NAME = "N/A Application Flow";
        protected const string FM_RELATIONID = "{0:yyyy/MM/dd HH:mm:ss.fff}-{1}";

        /// <summary>
        /// リレーションIDを設定します。
        /// </summary>
        /// <param name="user">ユーザ名</param>
        protected void setRelationId(string user)
        {
            // The ID is the local time to the millisecond, a hyphen, then the user. The "/" and
            // ":" in the format are replaced by the current culture's date and time separators, so
            // the text can differ by culture.
            log.RelationID = string.Format(FM_RELATIONID, DateTime.Now, user);
        }


        /// <summary>
        /// リレーションIDを設定します。
        /// </summary>
        protected void setRelationId()
        {
            // Without a user, NO_NAME fills the user part of the ID.
            setRelationId(NO_NAME);
        }

        /// <summary>
        /// 指定されたリレーションIDをそのまま設定します。
        /// </summary>
        /// <param name="relationId">リレーションID</param>
        protected void setFixedRelationId(string relationId)
        {
            // Keeps a given ID exactly as passed, with no timestamp added.
            log.RelationID = relationId;
        }


        /// <summary>
        /// ユーザ名とファイル名に対する名前を取得する。
        /// </summary>
        /// <param name="user">ユーザ名</param>
        /// <param name="file">ファイル名</param>
        /// <returns>名前</returns>
        protected string getNameByUserFile(string user, string file)
        {
            Logging.DebugBegan();

            var name = string.Empty;

            try
            {
                // The loop takes the first matching Setting and stops, so with duplicate user/file
                // pairs the earliest in document order wins. User and file are compared
                // case-sensitively.
                foreach (var result in da.GetIndex()
                    .Root
                    .Elements("Setting")
                    .Where(c => c.Element("User").Value.Equals(user) && c.Element("File").Value.Equals(file))
                    .Select(c => c.Element("Name").Value)
                    )
                {
                    name = result;
                    break;
                }
            }
            catch (Exception ex)
            {
                // A Setting that lacks User, File or Name makes Element return null, and reading
                // .Value on it throws. Any such error is logged and swallowed, so the caller gets
                // an empty string, the same as when nothing matches.
                Logging.DebugException(ex);
            }

            return name;
        }

        /// <summary>
        /// 通信方式、ユーザ名、ファイル名、送受信に対する名前を取得する。
        /// </summary>
        /// <param name="protocol">通信方式</param>
        /// <param name="user">ユーザ名</param>
        /// <param name="file">ファイル名</param>
        /// <param name="sendOrReceive">送受信</param>
        /// <returns>名前</returns>
        protected string getNameByUserFile(string protocol, string user, string file, string sendOrReceive)
        {
            Logging.DebugBegan();

            var name = string.Empty;

            try
            {
                foreach (var result in da.GetIndex()
                    .Root
                    .Elements("Setting")
                    .Where(
                        c => c.Element("Protocol").Value.ToUpper().Equals(protocol.ToUpper()) &&
                             c.Element("User").Value.Equals(user) &&
                             c.Element("File").Value.Equals(file) &&
                             (protocol.ToUpper().Equals(Protocol.Http.ToString().ToUpper()) || c.Element("SendOrReceive").Value.Equals(sendOrReceive))
                    )
                    .Select(c => c.Element("Name").Value)
                    )
                {
                    name = result;
                    break;
                }
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }

            return name;
        }


        /// <summary>
        /// ファイル名一覧データより、ユーザ名とファイル名に対する名前を取得する。
        /// </summary>
        /// <param name="user">ユーザ名</param>
        /// <param name="file">ファイル名</param>
        /// <returns>名前</returns>
        public string GetName(string user, string file)
        {
            // Public entry to the two-argument lookup. It returns an empty string when no Setting
            // matches or the lookup fails.
            return getNameByUserFile(user, file);
        }


        /// <summary>
        /// デフォルトコンストラクタ
        /// </summary>
        public AfpBiz() : base()
        {
            da = new AfpDa();
            // Registers getSchemaValidationMessages with da right after creating it, before any
            // lookup uses da.
            da.SetGetSchemaErrorCallback(getSchemaValidationMessages);
        }
    }
}
