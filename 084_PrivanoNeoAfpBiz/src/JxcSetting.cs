/*
 * Validates the user and file settings of an active Jxc application unit by overriding the
 * user/file check inherited from ComSetting. It first requires the file data set from
 * StaticData.GetFile to have at least one row. Then, if User is set, it looks the user up, then
 * the user/file pair if File is set, and finally checks whether that pair is repeated under the IL
 * protocol in the flow. Each failure adds an ErrorInfoAfp tagged "Jxc" to the shared errorList and
 * records it with StaticData.PutError. The first three failures return at once, so a call reports
 * at most one error.
 */
using System.Data;

namespace Privano.Neo.Afp.Biz
{
    public class JxcSetting : ComSetting
    {
        #region 定义变量实例
        /// <summary>
        /// 节点名称
        /// </summary>	
        private const string POSITION = "Jxc";

        #endregion
        /// <summary>
        /// Jxc的构造函数
        /// </summary>
        /// <param name="af">ApplicationFlow</param>
        /// <param name="au">ApplicationUnit</param>
        public JxcSetting(DataAccess.ClassesV1.ApplicationFlow af, DataAccess.ClassesV1.ApplicationUnit au)
            : base(af, au)
        {
        }

        /// <summary>
        /// 检查USER和FILE是否存在
        /// </summary>
        protected override void checkUserFile()
        {
            Logging.DebugBegan();

            // The cast assumes the inherited applicationUnit is a Jxc; any other unit type throws
            // InvalidCastException here.
            var jxc = (DataAccess.ClassesV1.Jxc)applicationUnit;

            //如果AU状态为active
            if (jxc.IsActive == false)
            {
                // An inactive unit leaves errorList untouched.
                return;
            }
            #region 本体方法重定义

            //JXC:USER和FILE在Users_Files映射表中是否存在存在不检查路径
            var errorId = string.Empty;
            var errorMessage = string.Empty;

            //检查File是否存在
            DataAccess.StaticData.GetUser();

            DataSet users = DataAccess.StaticData.GetFile();
            // A null set, a set with no tables, or an empty first table all count as missing file
            // data and are reported against the File control, before any user lookup.
            if ((users == null) || (users.Tables.Count == 0) || users.Tables[0].Rows.Count == 0)
            {
                //通讯USER的检查ERROR
                errorId = "10202350";
                errorMessage = getErrorMessages(errorId, new string[] { applicationFlow.Name, jxc.ApplicationType, jxc.Name });
                errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(jxc, "File") }));
                // The same error id and arguments go both to errorList and to StaticData.PutError,
                // so the two records match.
                DataAccess.StaticData.PutError(errorId, new string[] { applicationFlow.Name, jxc.ApplicationType, jxc.Name });
                return;
            }

            //USER不为空的情况
            if (jxc.User.Equals(string.Empty) == false)
            {
                //检查User是否存在
                DataView allUser = DataAccess.StaticData.GetUser(jxc.User);
                // Only an empty User skips the lookup; a non-empty name with no match fails here
                // and is reported against the User control.
                if (allUser.Count == 0)
                {
                    //通讯USER的检查ERROR
                    errorId = "10202350";
                    errorMessage = getErrorMessages(errorId, new string[] { applicationFlow.Name, jxc.ApplicationType, jxc.Name });
                    errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(jxc, "User") }));
                    DataAccess.StaticData.PutError(errorId, new string[] { applicationFlow.Name, jxc.ApplicationType, jxc.Name });
                    // Each view is disposed on both the error path and the success path before the
                    // variable is reused or the method returns.
                    allUser.Dispose();
                    return;
                }

                allUser.Dispose();

                // The user/file pair is only looked up once the user itself was found, so a
                // missing user never also yields a file error.
                if (!jxc.File.Equals(string.Empty))
                {
                    //检查File是否存在
                    allUser = DataAccess.StaticData.GetFile(jxc.User, jxc.File);
                    if (allUser.Count == 0)
                    {
                        //通讯USER的检查ERROR
                        errorId = "10202351";
                        errorMessage = getErrorMessages(errorId, new string[] { applicationFlow.Name, jxc.ApplicationType, jxc.Name });
                        errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(jxc, "File") }));
                        DataAccess.StaticData.PutError(errorId, new string[] { applicationFlow.Name, jxc.ApplicationType, jxc.Name });
                        allUser.Dispose();
                        return;
                    }

                    allUser.Dispose();

                    //IL-USER和IL_FILE重复检查
                    if (IsUserFileRepetition(applicationFlow.Name, Common.Protocol.IL.ToString(), jxc.User, jxc.File, string.Empty))
                    {
                        // Unlike the other failures, this message carries the user and file
                        // instead of the application type and unit name; no return is needed
                        // because it is the last step.
                        errorId = "10202258";
                        errorMessage = getErrorMessages(errorId, new string[] { applicationFlow.Name, jxc.User, jxc.File });
                        errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(jxc, "File") }));
                        DataAccess.StaticData.PutError(errorId, new string[] { applicationFlow.Name, jxc.User, jxc.File });
                    }
                }
            }

            #endregion
        }
    }
}
