/*
 * Checks one Zgn communication unit in a flow. It confirms that the user's Zgn settings exist and,
 * when a file name is given, that those settings hold that file for the unit's send or receive
 * direction. It runs as the checkUserFile step of ComSetting. On failure it adds one error, naming
 * the control to highlight, to the shared errorList, and writes the same error to the operation
 * log through StaticData.
 */
using System.Xml.Linq;
using Privano.Neo.Afp.DataAccess.ClassesV1;

namespace Privano.Neo.Afp.Biz
{
    /// <summary>
    /// 全銀の通信手順の検査（JxcSetting と同じ形）：
    /// 利用者の全銀設定（Settings\ZGN\利用者.xml）とその中のファイルがあるかを確かめます。
    /// </summary>
    public class ZgnSetting : ComSetting
    {
        private const string POSITION = "Zgn";

        public ZgnSetting(ApplicationFlow af, ApplicationUnit au)
            : base(af, au)
        {
        }

        protected override void checkUserFile()
        {
            Logging.DebugBegan();

            var zgn = (DataAccess.ClassesV1.Zgn)applicationUnit;
            // Inactive units and units with an empty user are not checked at all.
            if (zgn.IsActive == false || zgn.User.Equals(string.Empty)) return;

            string errorId = string.Empty;
            string controlName = "User";
            var settings = new Privano.Neo.Zgn.DataAccess.Settings(zgn.User);
            if (!settings.Exist())
            {
                errorId = "10202350";
            }
            else if (!zgn.File.Equals(string.Empty))
            {
                XDocument xdoc = ((Privano.Neo.Base.DataAccesses.XsdAccess)settings).Load();
                // The comparison ignores case, and any SendOrReceive value other than Send is
                // treated as Receive.
                var sor = zgn.SendOrReceive.ToLower().Equals(Common.SendOrReceive.Send.ToString().ToLower())
                    ? Privano.Neo.Base.DataAccesses.ComSettings.SendOrReceiveValues.Send
                    : Privano.Neo.Base.DataAccesses.ComSettings.SendOrReceiveValues.Receive;
                if (Privano.Neo.Zgn.DataAccess.Settings.GetFile(xdoc, zgn.File, sor) == null)
                {
                    errorId = "10202351";
                    controlName = "File";
                }
            }
            // At most one error is reported per unit, because a missing settings file skips the
            // file check.
            if (errorId.Equals(string.Empty)) return;

            string errorMessage = getErrorMessages(errorId, new string[] { applicationFlow.Name, zgn.ApplicationType, zgn.Name });
            errorList.Add(new ErrorInfoAfp(POSITION, errorMessage, errorId, new string[] { getControlName(zgn, controlName) }));
            DataAccess.StaticData.PutError(errorId, new string[] { applicationFlow.Name, zgn.ApplicationType, zgn.Name });
        }
    }
}
