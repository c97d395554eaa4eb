/*
 * Configures a Zgn transfer unit on top of Com. Unlike Jxc, its constructor goes through the
 * SendOrReceive setter, but it then replaces the FaultAction the setter patterned. The success
 * code pattern is therefore decided in SetFixedValues, from the direction and NoReceiveFileType.
 */
using Privano.Neo.Afp.DataAccess.Resources;

namespace Privano.Neo.Afp.DataAccess.Classes
{
    /// <summary>
    /// Zgn.cs
    /// </summary>
    [System.Xml.Serialization.XmlInclude(typeof(BranchAction))]
    public class Zgn : Com
    {
        #region コンストラクタ

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public Zgn() : base(typeof(Zgn))
        {
            // Runs the setter, which writes the default pattern into the FaultAction made by the
            // base constructor.
            SendOrReceive = string.Empty;
            // Replacing FaultAction discards that pattern; SetFixedValues sets it again.
            FaultAction = new BranchAction();
            NoReceiveFileType = false;
            NoReceiveFileAction = new BranchAction();
        } // Zgn()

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
                Privano.Neo.Afp.DataAccess.Resources.ApplicationTypes.Zgn;

            // The getter never returns null, so this only tests for empty. A direction that is
            // neither empty, Send nor Receive leaves the pattern as it was.
            if (string.IsNullOrEmpty(SendOrReceive))
            {
                FaultAction.SuccessCodePattern =
                    Privano.Neo.Afp.DataAccess.Resources.Index.DefaultSuccessCodePattern;
            }
            else if (SendOrReceive.Equals(
                Privano.Neo.Afp.DataAccess.SendOrReceive.Send.ToString()))
            {
                FaultAction.SuccessCodePattern =
                    Privano.Neo.Afp.DataAccess.Resources.Index.DefaultSuccessCodePattern;
            }
            else if (SendOrReceive.Equals(
                Privano.Neo.Afp.DataAccess.SendOrReceive.Receive.ToString()))
            {
                FaultAction.SuccessCodePattern =
                    Privano.Neo.Afp.DataAccess.Resources.Index.ReceiveSuccessCodePattern;

                // Example: Receive with NoReceiveFileType true ends on
                // NoReceiveFileTrueSuccessCodePattern, whatever order the two were set in.
                if (this.NoReceiveFileType)
                {
                    FaultAction.SuccessCodePattern =
                        Privano.Neo.Afp.DataAccess.Resources.Index.NoReceiveFileTrueSuccessCodePattern;
                }
            }
        } // SetFixedValues()

        #endregion
    } // class Zgn
} // namespace Privano.Neo.Afp.DataAccess.Classes
