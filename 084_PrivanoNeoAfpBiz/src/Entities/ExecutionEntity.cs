/*
 * Binds one ApplicationFlow to an execution screen's controls: each property marked IsBinding
 * names a control and which aspect it feeds, such as text, enum value, visibility, check state,
 * colour or font. Most getters cast baseData to ApplicationFlow and read its name, its sequence
 * file names, or the first six entries of Sequence.Applications. Each entry's IsActive flag picks
 * visibility, label colour and font, while the runtime type of the third entry picks the
 * receive-type radio values and captions. The plain option and file properties carry run
 * parameters. clearProperties resets them, and both constructors call it before any getter runs,
 * because the file-name getters call Equals on InFile and OutFile.
 */
using System.Drawing;

using Privano.Neo.Base.BusinessLogics.Entities;
using Privano.Neo.Afp.DataAccess;
using Privano.Neo.Afp.DataAccess.ClassesV1;

namespace Privano.Neo.Afp.Biz.Entities
{
    /// <summary>
    /// 各実行画面のエンティティ
    /// メンバは下記で、それぞれ同じ意味を持つ
    /// AFP   ： 受信AFPS(AFP)
    /// ZGN   ： 帳合補助オンライン開始(ZGN)
    /// JXC   ： 受信(JXC)
    /// OUTBW ： 帳票中間ファイル作成(OUTBW)
    /// Zgn_r ： 取引明細作成(ZGN_R)
    /// Jxc_r ： 受信結果ファイル(JXC_R)
    /// </summary>
    public class ExecutionEntity : Entity
    {
        #region Property

        /// <summary>
        /// ApplicationFlowType through RelationId hold run parameters; none is bound to a control
        /// directly, and clearProperties gives every one of them a default, so the strings never
        /// start out null.
        /// </summary>
        public ApplicationFlowTypes ApplicationFlowType { get; set; }
        public Parameters.ModeOptionValues Mode { get; set; }
        /// <summary>
        /// ReceiveType is also read and written as text through ReceiveTypeOnStarting, so the enum
        /// and the grpReceiveType selection share one value.
        /// </summary>
        public Parameters.ReceiveTypeOptionValues ReceiveType { get; set; }
        public Parameters.ExclusiveControlOptionValues ExclusiveControl { get; set; }
        public Parameters.StarterOptionValues Starter { get; set; }
        public Parameters.ValidOptionValues Valid { get; set; }
        public string Flow { get; set; }
        public string User { get; set; }
        public string File { get; set; }
        public string InFile { get; set; }
        public string OutFile { get; set; }
        public string MessageId { get; set; }
        public string RelationId { get; set; }
        #endregion

        #region IsBinding
        [IsBinding(true)]
        [BindingTarget("lblName", BindingTypes.Text)]
        public string Name
        {
            // The cast assumes baseData holds an ApplicationFlow; this and every other getter that
            // reads baseData throws if baseData is null or of another type.
            get { return ((ApplicationFlow)baseData).Name; }
        }
        [IsBinding(true)]
        [BindingTarget("txtInputDataFileName", BindingTypes.Text)]
        public string InputDataFileName
        {
            get
            {
                // An empty InFile means no override was entered, so the sequence's stored input
                // file name is shown; once InFile has text, it wins. InFile must not be null here
                // since Equals is called on it, which is why clearProperties sets it to an empty
                // string.
                return InFile.Equals(string.Empty) ? ((ApplicationFlow)baseData).Sequence.InputDataFileName : InFile;
            }
            set
            {
                // The chained assignment writes the value to both InFile and the sequence, so the
                // getter returns it by either branch; assigning an empty string also blanks the
                // sequence's input file name.
                InFile = ((ApplicationFlow)baseData).Sequence.InputDataFileName = value;
            }
        }
        [IsBinding(true)]
        [BindingTarget("txtOutputDataFileName", BindingTypes.Text)]
        public string OutputDataFileName
        {
            get
            {
                // Same fallback as InputDataFileName, using OutFile and the sequence's output file
                // name, with the same need for OutFile to be non-null.
                return OutFile.Equals(string.Empty) ? ((ApplicationFlow)baseData).Sequence.OutputDataFileName : OutFile;
            }
            set
            {
                OutFile = ((ApplicationFlow)baseData).Sequence.OutputDataFileName = value;
            }
        }
        [IsBinding(true)]
        [BindingTarget("grpReceiveType", BindingTypes.EnumValue)]
        public string ReceiveTypeOnStarting
        {
            get { return ReceiveType.ToString(); }
            // Enum.Parse here is case-sensitive and throws ArgumentException for text that names
            // no ReceiveTypeOptionValues member, so "all" fails where "All" parses.
            set { ReceiveType = (Parameters.ReceiveTypeOptionValues)System.Enum.Parse(typeof(Parameters.ReceiveTypeOptionValues), value); }
        }
        [IsBinding(true)]
        [BindingTarget("rdoAll", BindingTypes.EnumFieldToValue)]
        public string AllOfReceiveType
        {
            get
            {
                // The value depends on the exact runtime type of the third application, since
                // GetType equality does not match subclasses: a Jxc gives All, a Zgn gives Start,
                // and any other type falls back to All.
                if (((ApplicationFlow)baseData).Sequence.Applications[2].GetType() == typeof(Jxc)) return Parameters.ReceiveTypeOptionValues.All.ToString();
                if (((ApplicationFlow)baseData).Sequence.Applications[2].GetType() == typeof(DataAccess.ClassesV1.Zgn)) return Parameters.ReceiveTypeOptionValues.Start.ToString();
                return Parameters.ReceiveTypeOptionValues.All.ToString();
            }
        }
        [IsBinding(true)]
        [BindingTarget("rdoSpecified", BindingTypes.EnumFieldToValue)]
        public string SpecifiedOfReceiveType
        {
            get
            {
                // Paired with AllOfReceiveType: a Zgn third application offers Start and Restart,
                // while Jxc or any other type offers All and Specified, and ReceiveTypeOnStarting
                // must be able to parse whichever name comes back.
                if (((ApplicationFlow)baseData).Sequence.Applications[2].GetType() == typeof(Jxc)) return Parameters.ReceiveTypeOptionValues.Specified.ToString();
                if (((ApplicationFlow)baseData).Sequence.Applications[2].GetType() == typeof(DataAccess.ClassesV1.Zgn)) return Parameters.ReceiveTypeOptionValues.Restart.ToString();
                return Parameters.ReceiveTypeOptionValues.Specified.ToString();
            }
        }
        [IsBinding(true)]
        [BindingTarget("rdoAll", BindingTypes.Text)]
        public string AllOfReceiveTypeText
        {
            get
            {
                // Captions follow the same type test as the values, so a Zgn third application
                // shows the ZGN texts and every other type shows the JXC texts.
                if (((ApplicationFlow)baseData).Sequence.Applications[2].GetType() == typeof(Jxc)) return Resources.Statements.rdoAllTextJXC;
                if (((ApplicationFlow)baseData).Sequence.Applications[2].GetType() == typeof(DataAccess.ClassesV1.Zgn)) return Resources.Statements.rdoAllTextZGN;
                return Resources.Statements.rdoAllTextJXC;
            }
        }
        [IsBinding(true)]
        [BindingTarget("rdoSpecified", BindingTypes.Text)]
        public string SpecifiedOfReceiveTypeText
        {
            get
            {
                if (((ApplicationFlow)baseData).Sequence.Applications[2].GetType() == typeof(Jxc)) return Resources.Statements.rdoSpecifiedTextJXC;
                if (((ApplicationFlow)baseData).Sequence.Applications[2].GetType() == typeof(DataAccess.ClassesV1.Zgn)) return Resources.Statements.rdoSpecifiedTextZGN;
                return Resources.Statements.rdoSpecifiedTextJXC;
            }
        }
        [IsBinding(true)]
        [BindingTarget("grpMode", BindingTypes.EnumValue)]
        public string ModeOnStarting { get; set; }
        [IsBinding(true)]
        [BindingTarget("rdoStart", BindingTypes.EnumFieldToValue)]
        public string StartOfMode
        {
            // These supply the enum names that rdoStart and rdoForce stand for inside grpMode,
            // which is bound to ModeOnStarting.
            get { return Parameters.ModeOptionValues.Start.ToString(); }
        }
        [IsBinding(true)]
        [BindingTarget("rdoForce", BindingTypes.EnumFieldToValue)]
        public string ForceOfMode
        {
            get { return Parameters.ModeOptionValues.Force.ToString(); }
        }
        [IsBinding(true)]
        [BindingTarget("chkFirst", BindingTypes.Visible)]
        public bool IsFirst
        {
            // Indexes 0 to 5 of Sequence.Applications back the six check boxes, so the sequence
            // needs at least six applications; an inactive application hides its check box.
            get { return ((ApplicationFlow)baseData).Sequence.Applications[0].IsActive; }
        }
        [IsBinding(true)]
        [BindingTarget("chkSecond", BindingTypes.Visible)]
        public bool IsSecond
        {
            get { return ((ApplicationFlow)baseData).Sequence.Applications[1].IsActive; }
        }
        [IsBinding(true)]
        [BindingTarget("chkThird", BindingTypes.Visible)]
        public bool IsThird
        {
            get { return ((ApplicationFlow)baseData).Sequence.Applications[2].IsActive; }
        }
        [IsBinding(true)]
        [BindingTarget("chkFourth", BindingTypes.Visible)]
        public bool IsFourth
        {
            get { return ((ApplicationFlow)baseData).Sequence.Applications[3].IsActive; }
        }
        [IsBinding(true)]
        [BindingTarget("chkFifth", BindingTypes.Visible)]
        public bool IsFifth
        {
            get { return ((ApplicationFlow)baseData).Sequence.Applications[4].IsActive; }
        }
        [IsBinding(true)]
        [BindingTarget("chkSixth", BindingTypes.Visible)]
        public bool IsSixth
        {
            get { return ((ApplicationFlow)baseData).Sequence.Applications[5].IsActive; }
        }
        [IsBinding(true)]
        [BindingTarget("chkFirst", BindingTypes.Checked)]
        public bool IsFirstSurface
        {
            // Every Surface property returns false, so all six check boxes bound through Checked
            // start unticked whatever IsActive says.
            get { return false; }
        }
        [IsBinding(true)]
        [BindingTarget("chkSecond", BindingTypes.Checked)]
        public bool IsSecondSurface
        {
            get { return false; }
        }
        [IsBinding(true)]
        [BindingTarget("chkThird", BindingTypes.Checked)]
        public bool IsThirdSurface
        {
            get { return false; }
        }
        [IsBinding(true)]
        [BindingTarget("chkFourth", BindingTypes.Checked)]
        public bool IsFourthSurface
        {
            get { return false; }
        }
        [IsBinding(true)]
        [BindingTarget("chkFifth", BindingTypes.Checked)]
        public bool IsFifthSurface
        {
            get { return false; }
        }
        [IsBinding(true)]
        [BindingTarget("chkSixth", BindingTypes.Checked)]
        public bool IsSixthSurface
        {
            get { return false; }
        }
        [IsBinding(true)]
        [BindingTarget("chkFirst", BindingTypes.Text)]
        public string FirstName
        {
            // Each check-box caption is the name of the application at the same index.
            get { return ((ApplicationFlow)baseData).Sequence.Applications[0].Name; }
        }
        [IsBinding(true)]
        [BindingTarget("chkSecond", BindingTypes.Text)]
        public string SecondName
        {
            get { return ((ApplicationFlow)baseData).Sequence.Applications[1].Name; }
        }
        [IsBinding(true)]
        [BindingTarget("chkThird", BindingTypes.Text)]
        public string ThirdName
        {
            get { return ((ApplicationFlow)baseData).Sequence.Applications[2].Name; }
        }
        [IsBinding(true)]
        [BindingTarget("chkFourth", BindingTypes.Text)]
        public string FourthName
        {
            get { return ((ApplicationFlow)baseData).Sequence.Applications[3].Name; }
        }
        [IsBinding(true)]
        [BindingTarget("chkFifth", BindingTypes.Text)]
        public string FifthName
        {
            get { return ((ApplicationFlow)baseData).Sequence.Applications[4].Name; }

        }
        [IsBinding(true)]
        [BindingTarget("chkSixth", BindingTypes.Text)]
        public string SixthName
        {
            get { return ((ApplicationFlow)baseData).Sequence.Applications[5].Name; }

        }
        [IsBinding(true)]
        [BindingTarget("lblFirst", BindingTypes.ForeColor)]
        public Color FirstApplicationType
        {
            // Active applications get activeLabelForeColor and inactive ones
            // inactiveLabelForeColor; neither colour is declared in this class.
            get { return ((ApplicationFlow)baseData).Sequence.Applications[0].IsActive ? activeLabelForeColor : inactiveLabelForeColor; }
        }
        [IsBinding(true)]
        [BindingTarget("lblSecond", BindingTypes.ForeColor)]
        public Color SecondApplicationType
        {
            get { return ((ApplicationFlow)baseData).Sequence.Applications[1].IsActive ? activeLabelForeColor : inactiveLabelForeColor; }
        }
        [IsBinding(true)]
        [BindingTarget("lblThird", BindingTypes.ForeColor)]
        public Color ThirdApplicationType
        {
            get { return ((ApplicationFlow)baseData).Sequence.Applications[2].IsActive ? activeLabelForeColor : inactiveLabelForeColor; }
        }
        [IsBinding(true)]
        [BindingTarget("lblFourth", BindingTypes.ForeColor)]
        public Color FourthApplicationType
        {
            get { return ((ApplicationFlow)baseData).Sequence.Applications[3].IsActive ? activeLabelForeColor : inactiveLabelForeColor; }
        }
        [IsBinding(true)]
        [BindingTarget("lblFifth", BindingTypes.ForeColor)]
        public Color FifthApplicationType
        {
            get
            {
                return ((ApplicationFlow)baseData).Sequence.Applications[4].IsActive ? activeLabelForeColor : inactiveLabelForeColor;
            }
        }
        [IsBinding(true)]
        [BindingTarget("lblSixth", BindingTypes.ForeColor)]
        public Color SixthApplicationType
        {
            get { return ((ApplicationFlow)baseData).Sequence.Applications[5].IsActive ? activeLabelForeColor : inactiveLabelForeColor; }
        }
        [IsBinding(true)]
        [BindingTarget("chkFirst", BindingTypes.Font)]
        public System.Drawing.Font FirstApplicationFont
        {
            // For a given index the check box and its label receive the same activeFont or
            // inactiveFont, keeping the pair matched.
            get { return ((ApplicationFlow)baseData).Sequence.Applications[0].IsActive ? activeFont : inactiveFont; }
        }
        [IsBinding(true)]
        [BindingTarget("chkSecond", BindingTypes.Font)]
        public System.Drawing.Font SecondApplicationFont
        {
            get { return ((ApplicationFlow)baseData).Sequence.Applications[1].IsActive ? activeFont : inactiveFont; }
        }
        [IsBinding(true)]
        [BindingTarget("chkThird", BindingTypes.Font)]
        public System.Drawing.Font ThirdApplicationFont
        {
            get { return ((ApplicationFlow)baseData).Sequence.Applications[2].IsActive ? activeFont : inactiveFont; }
        }
        [IsBinding(true)]
        [BindingTarget("chkFourth", BindingTypes.Font)]
        public System.Drawing.Font FourthApplicationFont
        {
            get { return ((ApplicationFlow)baseData).Sequence.Applications[3].IsActive ? activeFont : inactiveFont; }
        }
        [IsBinding(true)]
        [BindingTarget("chkFifth", BindingTypes.Font)]
        public System.Drawing.Font FifthApplicationFont
        {
            get
            {
                return ((ApplicationFlow)baseData).Sequence.Applications[4].IsActive ? activeFont : inactiveFont;
            }
        }
        [IsBinding(true)]
        [BindingTarget("chkSixth", BindingTypes.Font)]
        public System.Drawing.Font SixthApplicationFont
        {
            get
            {
                return ((ApplicationFlow)baseData).Sequence.Applications[5].IsActive ? activeFont : inactiveFont;
            }
        }
        [IsBinding(true)]
        [BindingTarget("lblFirst", BindingTypes.Font)]
        public System.Drawing.Font FirstApplicationLabelFont
        {
            get { return ((ApplicationFlow)baseData).Sequence.Applications[0].IsActive ? activeFont : inactiveFont; }
        }
        [IsBinding(true)]
        [BindingTarget("lblSecond", BindingTypes.Font)]
        public System.Drawing.Font SecondApplicationLabelFont
        {
            get { return ((ApplicationFlow)baseData).Sequence.Applications[1].IsActive ? activeFont : inactiveFont; }
        }
        [IsBinding(true)]
        [BindingTarget("lblThird", BindingTypes.Font)]
        public System.Drawing.Font ThirdApplicationLabelFont
        {
            get { return ((ApplicationFlow)baseData).Sequence.Applications[2].IsActive ? activeFont : inactiveFont; }
        }
        [IsBinding(true)]
        [BindingTarget("lblFourth", BindingTypes.Font)]
        public System.Drawing.Font FourthApplicationLabelFont
        {
            get { return ((ApplicationFlow)baseData).Sequence.Applications[3].IsActive ? activeFont : inactiveFont; }
        }
        [IsBinding(true)]
        [BindingTarget("lblFifth", BindingTypes.Font)]
        public System.Drawing.Font FifthApplicationLabelFont
        {
            get
            {
                return ((ApplicationFlow)baseData).Sequence.Applications[4].IsActive ? activeFont : inactiveFont;
            }
        }
        [IsBinding(true)]
        [BindingTarget("lblSixth", BindingTypes.Font)]
        public System.Drawing.Font SixthApplicationLabelFont
        {
            get { return ((ApplicationFlow)baseData).Sequence.Applications[5].IsActive ? activeFont : inactiveFont; }
        }
        [IsBinding(true)]
        [BindingTarget("chkIsConnectEndNotified", BindingTypes.Checked)]
        public bool IsEndNotified { get; set; }
        #endregion

        #region private method
        /// <summary>
        /// Resets every run parameter: Afp flow type, Start mode as both enum and text, All receive
        /// type, Cmd starter, NotWait, Valid off, empty strings and no end notification. It leaves
        /// baseData as it is.
        /// </summary>
        protected void clearProperties()
        {
            ApplicationFlowType = ApplicationFlowTypes.Afp;
            Mode = Parameters.ModeOptionValues.Start;
            ModeOnStarting = Parameters.ModeOptionValues.Start.ToString();
            ReceiveType = Parameters.ReceiveTypeOptionValues.All;
            Starter = Parameters.StarterOptionValues.Cmd;
            ExclusiveControl = Parameters.ExclusiveControlOptionValues.NotWait;
            Valid = Parameters.ValidOptionValues.Off;
            // These must be empty rather than null because the file-name getters call Equals on
            // InFile and OutFile.
            User = File = Flow = OutFile = InFile = string.Empty;
            MessageId = string.Empty;
            RelationId = string.Empty;
            IsEndNotified = false;
        }
        #endregion
        #region ctor
        public ExecutionEntity()
        {
            // This constructor does not assign baseData, so the getters backed by baseData work
            // only if it holds an ApplicationFlow.
            clearProperties();
        }
        public ExecutionEntity(ApplicationFlow instance)
        {
            try
            {
                // Defaults are set before anything else so that, if a later step throws, the
                // entity still has non-null strings and valid enum values.
                clearProperties();
                // The end-notification setting read next goes through bool.Parse, which accepts
                // "True" or "False" in any case; any other value, null included, throws inside the
                // inner catch and leaves IsEndNotified false.
                baseData = instance;
                //サービス接続終了通知
                try { IsEndNotified = bool.Parse(Common.GetSystemSettings("IsConnectEndNotified")); }
                catch (System.Exception) { }
                //サービス接続終了通知 end
            }
            catch (System.Exception ex)
            {
                // Exceptions during setup are logged and swallowed, so construction does not fail
                // and the entity keeps whatever state was reached.
                Logging.DebugException(ex);
            }
        }
        #endregion
    }
}
