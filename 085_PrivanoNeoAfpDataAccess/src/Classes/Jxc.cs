/*
 * Configures a Jxc transfer unit on top of Com. Its constructor writes the sendOrReceive field
 * directly and so bypasses the setter. SetFixedValues therefore derives FaultAction's success code
 * pattern from the direction and NoReceiveFileType as they stand when it runs.
 */
using Privano.Neo.Afp.DataAccess.Resources;

namespace Privano.Neo.Afp.DataAccess.Classes
{
    /// <summary>
    /// Jxc.cs
    /// </summary>
    [System.Xml.Serialization.XmlInclude(typeof(BranchAction))]
    public class Jxc : Com
    {
        #region コンストラクタ

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public Jxc() : base(typeof(Jxc))
        {
            // Writing the field skips the setter's pattern logic; FaultAction is replaced right
            // after in any case.
            sendOrReceive = string.Empty;
            FaultAction = new BranchAction();
            NoReceiveFileType = false;
            NoReceiveFileAction = new BranchAction();
        } // Jxc()

        #endregion

        #region メソッド

        /// <summary>
        /// 固定値を設定します。
        /// </summary>
        public override void SetFixedValues()
        {
            // The base runs first; the type and pattern set below override it.
            base.SetFixedValues();

            this.ApplicationType =
                Privano.Neo.Afp.DataAccess.Resources.ApplicationTypes.Jxc;

            // Null counts as empty here, since the field is read without the getter's null
            // replacement. A direction that is neither empty, Send nor Receive leaves the pattern
            // untouched.
            if (string.IsNullOrEmpty(sendOrReceive))
            {
                FaultAction.SuccessCodePattern =
                    Privano.Neo.Afp.DataAccess.Resources.Index.DefaultSuccessCodePattern;
            }
            else if (sendOrReceive.Equals(
                Privano.Neo.Afp.DataAccess.SendOrReceive.Send.ToString()))
            {
                FaultAction.SuccessCodePattern =
                    Privano.Neo.Afp.DataAccess.Resources.Index.DefaultSuccessCodePattern;
            }
            else if (sendOrReceive.Equals(
                Privano.Neo.Afp.DataAccess.SendOrReceive.Receive.ToString()))
            {
                // Receive starts from the receive pattern and is replaced below when
                // NoReceiveFileType is true.
                FaultAction.SuccessCodePattern =
                    Privano.Neo.Afp.DataAccess.Resources.Index.ReceiveSuccessCodePattern;

                // Example: Receive with the flag true ends on NoReceiveFileTrueSuccessCodePattern,
                // whatever order the two were set in.
                if (this.NoReceiveFileType)
                {
                    FaultAction.SuccessCodePattern =
                        Privano.Neo.Afp.DataAccess.Resources.Index.NoReceiveFileTrueSuccessCodePattern;
                }
            }
        } // SetFixedValues()

        #endregion
    } // class Jxc
} // namespace Privano.Neo.Afp.DataAccess.Classes
