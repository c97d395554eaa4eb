/*
 * Validates the fields of a Merge application unit and returns the errors it finds. Check casts
 * the shared applicationUnit, applies SetFixedValues and replaces errorList with a fresh list. For
 * active units it then runs the required-field, length and name-pattern checks in that order. Each
 * check appends to that list and mirrors every error to StaticData.PutError. No check returns
 * early, so one Name value can fail several rules in the same call.
 */
namespace Privano.Neo.Afp.Biz
{
    public class MergeSetting : BusinessLogics
    {
        #region 定义变量实例

        /// <summary>
        /// 节点名称
        /// </summary>	
        private const string POSITION = "MergeSetting";

        #endregion

        /// <summary>
        /// Merge的构造函数
        /// </summary>
        /// <param name="af">ApplicationFlow</param>
        /// <param name="au">ApplicationUnit</param>
        public MergeSetting(DataAccess.ClassesV1.ApplicationFlow af, DataAccess.ClassesV1.ApplicationUnit au)
            : base(af, au)
        {
        }

        /// <summary>
        /// 对界面上的Merge各文本框进行必要性和合法性（长度、半角数字、半角英数等）检查
        /// </summary>
        /// <returns>如果没有错误，则返回Nothing；有错误，则返回ErrorInfo</returns>
        public ErrorList Check()
        {
            Logging.DebugBegan();

            var Merge = (DataAccess.ClassesV1.Merge)applicationUnit;
            // SetFixedValues runs before the active test, so it applies to inactive units too and
            // happens before any field is inspected.
            Merge.SetFixedValues();

            //创建一个错误列表
            errorList = createErrorList();

            //conjob设置是否启用：是
            if (Merge.IsActive)
            {
                //共通检查一：必须项检查
                checkIndispensability();
                // Length checks sit between the required and pattern checks, and errors are listed
                // in that order.
                checkSize();

                //共通检查二：非法字符检查
                checkIllegalCharacters();
            }

            // The list object is returned in every case; for an inactive unit or valid input it
            // holds only what createErrorList supplied.
            return errorList;
        }

        /// <summary>
        ///  必须项检查
        /// </summary>        
        private void checkIndispensability()
        {
            Logging.DebugBegan();

            var Merge = (DataAccess.ClassesV1.Merge)applicationUnit;

            // Only one rule lives here, so the id is fixed; the message arguments are the flow
            // name, the (empty) unit name and the control name.
            var errorId = "10202300";
            var errorMessage = string.Empty;
            var controlName = string.Empty;

            // Only an exactly empty Name fails; a whitespace-only name passes here and is left to
            // the pattern check.
            if (Merge.Name.Equals(string.Empty))
            {
                controlName = "Name";
                errorMessage = getErrorMessages(errorId, new string[] { applicationFlow.Name, Merge.Name, controlName });
                errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(Merge, controlName) }));
                DataAccess.StaticData.PutError(errorId, new string[] { applicationFlow.Name, Merge.Name, controlName });
            }
        }

        /// <summary>
        /// 非法字符检查
        /// </summary>
        private void checkIllegalCharacters()
        {
            Logging.DebugBegan();

            var Merge = (DataAccess.ClassesV1.Merge)applicationUnit;

            var errorId = string.Empty;
            var errorMessage = string.Empty;
            var controlName = string.Empty;

            // A failing pattern uses id 10202303, and its message arguments omit the control name,
            // unlike the other two checks.
            if (Common.IsNameCorrectPattern(Merge.Name) == false)
            {
                controlName = "Name";
                errorId = "10202303";
                errorMessage = getErrorMessages(errorId, new string[] { applicationFlow.Name, Merge.Name });
                errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(Merge, controlName) }));
                DataAccess.StaticData.PutError(errorId, new string[] { applicationFlow.Name, Merge.Name });
            }
        }

        /// <summary>
        /// 对界面上文本输入的字符长度进行检查
        /// </summary>
        private void checkSize()
        {
            Logging.DebugBegan();

            var Merge = (DataAccess.ClassesV1.Merge)applicationUnit;

            var errorId = string.Empty;
            var errorMessage = string.Empty;
            var controlName = string.Empty;

            //ApplicationType长度检查
            if ((int.Parse(Resources.Sizes.ApplicationType) < Merge.ApplicationType.Length))
            {
                errorId = "10202302";
                controlName = "ApplicationType";
                errorMessage = getErrorMessages(errorId, new string[] { applicationFlow.Name, Merge.Name, controlName, Resources.Sizes.ApplicationType });
                errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(Merge, controlName) }));
                // Both length rules share id 10202302; the control name and limit in the arguments
                // tell them apart.
                DataAccess.StaticData.PutError(errorId, new string[] { applicationFlow.Name, Merge.Name, controlName, Resources.Sizes.ApplicationType });
            }

            //Name长度检查
            if (Merge.IsActive == true && (int.Parse(Resources.Sizes.ApName) < Merge.Name.Length))
            {
                errorId = "10202302";
                controlName = "Name";
                errorMessage = getErrorMessages(errorId, new string[] { applicationFlow.Name, Merge.Name, controlName, Resources.Sizes.ApName });
                errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(Merge, controlName) }));
                DataAccess.StaticData.PutError(errorId, new string[] { applicationFlow.Name, Merge.Name, controlName, Resources.Sizes.ApName });
            }
        }
    }
}
