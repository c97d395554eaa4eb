/*
 * Turns an ApplicationFlow record, held in the base entity's baseData, into values that a form
 * binds by control name: texts, check states, enabled flags, fonts and colors for six ordered
 * application slots. Each writable property forwards to the record and writes only when
 * isDifference reports a change, while the display properties are recomputed on every read from
 * the slot active flags, the workflow type and the protocol. The workflow type and protocol are
 * kept in the entity rather than in the record. The type comes from a data-access lookup when an
 * existing flow is edited, and the protocol comes from the constructor or from reading Protocol.
 * Choosing a workflow type clears the slots that the type disables, so check states stay
 * consistent with the enabled flags.
 */
using System;
using System.Windows.Forms;
using System.Drawing;

using Privano.Neo.Base.BusinessLogics.Entities;
using Privano.Neo.Afp.Biz.Resources;
using Privano.Neo.Afp.DataAccess;
using Privano.Neo.Afp.DataAccess.ClassesV1;
using OrderOfApplications = Privano.Neo.Afp.DataAccess.ClassesV1.ApplicationSequence.OrderOfApplications;

namespace Privano.Neo.Afp.Biz.Entities 
{
    /// <summary>
    /// baseData is cast to ApplicationFlow on every access, so it must hold an ApplicationFlow; any
    /// other object makes each bound property throw InvalidCastException.
    /// </summary>
    public class ApplicationFlowEntity : Entity
    {
        /// <summary>
        /// Workflow type kept outside the record; assigned by the constructors and by the
        /// ApplicationFlowType setter, and read by the slot enabled flags.
        /// </summary>
        ApplicationFlowTypes _applicationFlowType;
        /// <summary>
        /// Compared with "New" and "Edit" using case-sensitive Equals; a null mode makes those
        /// calls throw NullReferenceException.
        /// </summary>
        protected string settingMode;
        /// <summary>
        /// Compared with the name of Common.Protocol.Zgn to decide whether the fifth slot can be
        /// enabled; written by the three-argument constructor and overwritten each time Protocol is
        /// read.
        /// </summary>
        protected string settingProtocol;
        
        #region Public Property
        /// アプリ流通名
        [IsBinding(true)]
        [BindingTarget("txtName", BindingTypes.Content)]
        public string Name
        {
            get { return ((ApplicationFlow)baseData).Name; }
            set
            {
                // The record is written only when isDifference reports the value differs; every
                // writable property here uses the same guard.
                if (isDifference(((ApplicationFlow)baseData).Name, value))
                {
                    ((ApplicationFlow)baseData).Name = value;
                }
            }
        }

        /// 入力データファイル名称
        [IsBinding(true), BindingTarget("txtInputDataFileName")]
        public string InputDataFileName
        {
            // File names live on the record's Sequence rather than on the flow itself, so Sequence
            // must be non-null before these bindings are read.
            get { return ((ApplicationFlow)baseData).Sequence.InputDataFileName; }
            set
            {
                // Same change guard as Name, applied to the Sequence's input file name.
                if (isDifference(((ApplicationFlow)baseData).Sequence.InputDataFileName, value))
                {
                    ((ApplicationFlow)baseData).Sequence.InputDataFileName = value;
                }
            }
        }
        
        /// 出力データファイル名称
        [IsBinding(true), BindingTarget("txtOutputDataFileName")]
        public string OutputDataFileName
        {
            get { return ((ApplicationFlow)baseData).Sequence.OutputDataFileName; }
            set
            {
                // Same change guard as Name, applied to the Sequence's output file name.
                if (isDifference(((ApplicationFlow)baseData).Sequence.OutputDataFileName, value))
                {
                    ((ApplicationFlow)baseData).Sequence.OutputDataFileName = value;
                }
            }
        }

        /// 第1起動アプリケーション_有効フラグ
        [IsBinding(true), BindingTarget("chkFirst", BindingTypes.Checked)]
        public bool IsFirstActive
        {
            // Reads the IsActive flag of the first slot; the setter compares against that same
            // flag before writing it back.
            get { return getIsApplicationActive(OrderOfApplications.First); }
            set
            {
                // Reading through getIsApplicationActive means the comparison and the write target
                // the same list position.
                if (isDifference(getIsApplicationActive(OrderOfApplications.First), value))
                {
                    setIsApplicationActive(OrderOfApplications.First, value);
                }
            }
        }

        /// 第2起動アプリケーション_有効フラグ
        [IsBinding(true), BindingTarget("chkSecond", BindingTypes.Checked)]
        public bool IsSecondActive
        {
            get { return getIsApplicationActive(OrderOfApplications.Second); }
            set
            {
                if (isDifference(getIsApplicationActive(OrderOfApplications.Second), value))
                {
                    setIsApplicationActive(OrderOfApplications.Second, value);
                }
            }
        }

        /// 第3起動アプリケーション_有効フラグ
        [IsBinding(true), BindingTarget("chkThird", BindingTypes.Checked)]
        public bool IsThirdActive
        {
            get { return getIsApplicationActive(OrderOfApplications.Third); }
            set
            {
                if (isDifference(getIsApplicationActive(OrderOfApplications.Third), value))
                {
                    setIsApplicationActive(OrderOfApplications.Third, value);
                }
            }
        }
        
        /// 第4起動アプリケーション_有効フラグ
        [IsBinding(true), BindingTarget("chkFourth", BindingTypes.Checked)]
        public bool IsFourthActive
        {
            get { return getIsApplicationActive(OrderOfApplications.Fourth); }
            set
            {
                if (isDifference(getIsApplicationActive(OrderOfApplications.Fourth), value))
                {
                    setIsApplicationActive(OrderOfApplications.Fourth, value);
                }
            }
        }
        
        /// 第5起動アプリケーション_有効フラグ
        [IsBinding(true), BindingTarget("chkFifth", BindingTypes.Checked)]
        public bool IsFifthActive
        {
            get { return getIsApplicationActive(OrderOfApplications.Fifth); }
            set
            {
                if (isDifference(getIsApplicationActive(OrderOfApplications.Fifth), value))
                {
                    setIsApplicationActive(OrderOfApplications.Fifth, value);
                }
            }
        }

        /// 第6起動アプリケーション_有効フラグ
        [IsBinding(true), BindingTarget("chkSixth", BindingTypes.Checked)]
        public bool IsSixthActive
        {
            get { return getIsApplicationActive(OrderOfApplications.Sixth); }
            set
            {
                if (isDifference(getIsApplicationActive(OrderOfApplications.Sixth), value))
                {
                    setIsApplicationActive(OrderOfApplications.Sixth, value);
                }
            }
        }

        /// コメント
        [IsBinding(true), BindingTarget("nxtComment", BindingTypes.Content)]
        public string Comment
        {
            get { return ((ApplicationFlow)baseData).Comment; }
            set
            {
                if (isDifference(((ApplicationFlow)baseData).Comment, value))
                {
                    ((ApplicationFlow)baseData).Comment = value;
                }
            }
        }

        /// アプリ流通名有効フラグ
        [IsBinding(true), BindingTarget("txtName", BindingTypes.Enabled)]
        public bool NameReadOnly
        {
            // Feeds txtName's Enabled binding: true (editable) in any mode other than "Edit", for
            // example "New". In "Edit" the name stays fixed; it is the key the three-argument
            // constructor uses to look up the stored type.
            get { return !settingMode.Equals("Edit"); }
        }

        /// ワークフロー種別
        [IsBinding(true), BindingTarget("grpType", BindingTypes.Radio)]
        public string ApplicationFlowType
        {
            // Returns the enum member name, the same strings that WithNoTransmission, WithSending
            // and WithReceiving expose for the three radio buttons.
            get { return _applicationFlowType.ToString(); }
            set
            {
                // Enum.Parse here is case-sensitive: it throws ArgumentException for a name that
                // is not a member and ArgumentNullException for null. The field is assigned before
                // any slot is cleared, so the enabled flags already reflect the new type while the
                // clearing runs.
                _applicationFlowType = (ApplicationFlowTypes)Enum.Parse(typeof(ApplicationFlowTypes), value);

                // Clears the slots whose enabled flags are false for the chosen type.
                // NoTransmission disables the third slot, and the fourth and fifth are enabled
                // only for Receiving. Going through the property setters keeps the isDifference
                // guard. Example: choosing Sending with slots three, four and five checked
                // unchecks four and five and keeps three.
                if (_applicationFlowType == ApplicationFlowTypes.NoTransmission)
                {
                    IsFifthActive = false;
                    IsThirdActive = false;
                    this.IsFourthActive = false;
                }
                else if (_applicationFlowType == ApplicationFlowTypes.Sending)
                {
                    IsFifthActive = false;
                    this.IsFourthActive = false;
                }
                else if(_applicationFlowType == ApplicationFlowTypes.Receiving)
                {
                    // Receiving clears only slot two; the fourth slot is enabled only for this
                    // type, and the fifth additionally depends on the protocol.
                    this.IsSecondActive = false;
                }
            }
        }

        /// ワークフロー種別有効フラグ
        [IsBinding(true), BindingTarget("grpType", BindingTypes.Enabled)]
        public bool ApplivationFlowTypeEnabled
        {
            // Uses the same rule as NameReadOnly: the type radio group can be changed only outside
            // "Edit" mode.
            get { return !settingMode.Equals("Edit"); }
        }

        /// ワークフロー_転送なし
        [IsBinding(true), BindingTarget("rdoNoTransmission", BindingTypes.TabIndex)]
        public string WithNoTransmission 
        { 
            // Fixed string equal to what ApplicationFlowType returns when NoTransmission is
            // selected; Sending and Receiving follow the same pattern below.
            get { return ApplicationFlowTypes.NoTransmission.ToString(); }
        }
        
        /// ワークフロー_送信
        [IsBinding(true), BindingTarget("rdoSending", BindingTypes.TabIndex)]
        public string WithSending 
        { 
            get { return ApplicationFlowTypes.Sending.ToString(); }
        }
        
        /// ワークフロー_受信
        [IsBinding(true), BindingTarget("rdoReceiving", BindingTypes.TabIndex)]
        public string WithReceiving 
        { 
            get { return ApplicationFlowTypes.Receiving.ToString(); }
        }
        
        /// 第1起動アプリケーション_名称
        [IsBinding(true), BindingTarget("chkFirst", BindingTypes.Content)]
        public string FirstAppName { get { return ((ApplicationFlow)baseData).Sequence.Applications[0].Name; } }
        
        /// 第2起動アプリケーション_名称
        [IsBinding(true), BindingTarget("chkSecond", BindingTypes.Content)]
        public string SecondAppName { get { return ((ApplicationFlow)baseData).Sequence.Applications[1].Name; } }
        
        /// 第3起動アプリケーション_名称
        [IsBinding(true), BindingTarget("chkThird", BindingTypes.Content)]
        public string ThirdAppName { get { return ((ApplicationFlow)baseData).Sequence.Applications[2].Name; } }
        
        /// 第4起動アプリケーション_名称
        [IsBinding(true), BindingTarget("chkFourth", BindingTypes.Content)]
        public string FourthAppName { get { return ((ApplicationFlow)baseData).Sequence.Applications[3].Name; } }
        
        /// 第5起動アプリケーション_名称
        [IsBinding(true), BindingTarget("chkFifth", BindingTypes.Content)]
        public string FifthAppName { get { return ((ApplicationFlow)baseData).Sequence.Applications[4].Name; } }
        
        /// 第6起動アプリケーション_名称
        [IsBinding(true), BindingTarget("chkSixth", BindingTypes.Content)]
        public string SixthAppName { get { return ((ApplicationFlow)baseData).Sequence.Applications[5].Name; } }

        /// 第1起動アプリケーション有効フラグ
        [IsBinding(true), BindingTarget("chkFirst", BindingTypes.Enabled)]
        public bool IsFirstAppEnabled { get { return true; } }
        
        /// 第2起動アプリケーション有効フラグ
        [IsBinding(true), BindingTarget("chkSecond", BindingTypes.Enabled)]
        public bool IsSecondAppEnabled { get { return ApplicationFlowTypes.Receiving != _applicationFlowType; } }
        
        /// 第3起動アプリケーション有効フラグ
        [IsBinding(true), BindingTarget("chkThird", BindingTypes.Enabled)]
        public bool IsThirdAppEnabled { get { return ApplicationFlowTypes.NoTransmission != _applicationFlowType; } }
        
        /// 第4起動アプリケーション有効フラグ
        [IsBinding(true), BindingTarget("chkFourth", BindingTypes.Enabled)]
        public bool IsFourthAppEnabled { get { return ApplicationFlowTypes.Receiving == _applicationFlowType ? true : false; } }
        
        /// 第5起動アプリケーション有効フラグ
        [IsBinding(true), BindingTarget("chkFifth", BindingTypes.Enabled)]
        public bool IsFifthAppEnabled 
        { 
            get {
                // A Zgn protocol disables the fifth slot whatever the type; otherwise the slot is
                // enabled only for Receiving. settingProtocol must be non-null here, so with the
                // one-argument constructor Protocol has to be read first. Example: protocol "Jxc"
                // with type Receiving gives true, and with Sending gives false.
                if (settingProtocol.Equals(Common.Protocol.Zgn.ToString()))
                {
                    return false;
                }
                return ApplicationFlowTypes.Receiving == _applicationFlowType ? true : false;
            }
        }

        /// 第6起動アプリケーション_有効フラグ
        [IsBinding(true), BindingTarget("chkSixth", BindingTypes.Enabled)]
        public bool IsSixthAppEnabled { get { return true; } }

        /// 第1起動アプリケーション設定ボタン有効フラグ
        [IsBinding(true), BindingTarget("btnEditFirst", BindingTypes.Enabled)]
        public bool FirstAppSetting { get { return IsFirstActive; } }
        
        /// 第2起動アプリケーション設定ボタン有効フラグ
        [IsBinding(true), BindingTarget("btnEditSecond", BindingTypes.Enabled)]
        public bool SecondAppSetting { get { return IsSecondActive; } }
        
        /// 第3起動アプリケーション設定ボタン有効フラグ
        [IsBinding(true), BindingTarget("btnEditThird", BindingTypes.Enabled)]
        public bool ThirdAppSetting { get { return IsThirdActive; } }
        
        /// 第4起動アプリケーション設定ボタン有効フラグ
        [IsBinding(true), BindingTarget("btnEditFourth", BindingTypes.Enabled)]
        public bool FourthAppSetting { get { return IsFourthActive; } }
        
        /// 第6起動アプリケーション設定ボタン有効フラグ
        [IsBinding(true), BindingTarget("btnEditSixth", BindingTypes.Enabled)]
        public bool SixthAppSetting { get { return IsSixthActive; } }

        /// 第1起動アプリケーションラベルフォント設定
        [IsBinding(true), BindingTarget("lblFirst", BindingTypes.Font)]
        public Font FirstLblFont { get { return setFont(IsFirstActive); } }

        /// 第2起動アプリケーションラベルフォント設定
        [IsBinding(true), BindingTarget("lblSecond", BindingTypes.Font)]
        public Font SecondLblFont { get { return setFont(IsSecondActive); } }

        /// 第3起動アプリケーションラベルフォント設定
        [IsBinding(true), BindingTarget("lblThird", BindingTypes.Font)]
        public Font ThirdLblFont { get { return setFont(IsThirdActive); } }
        
        /// 第4起動アプリケーションラベルフォント設定
        [IsBinding(true), BindingTarget("lblFourth", BindingTypes.Font)]
        public Font FourthLblFont { get { return setFont(IsFourthActive); } }
        
        /// 第5起動アプリケーションラベルフォント設定
        [IsBinding(true), BindingTarget("lblFifth", BindingTypes.Font)]
        public Font FifthLblFont { get { return setFont(IsFifthActive); } }

        /// 第6起動アプリケーションラベルフォント設定
        [IsBinding(true), BindingTarget("lblSixth", BindingTypes.Font)]
        public Font SixthLblFont { get { return setFont(IsSixthActive); } }

        /// 第1起動アプリケーションラベル前景色設定
        [IsBinding(true), BindingTarget("lblFirst", BindingTypes.ForeColor)]
        public Color FirstLblForeColor { get { return setForeColor(IsFirstActive, IsFirstAppEnabled); } }

        /// 第2起動アプリケーションラベル前景色設定
        [IsBinding(true), BindingTarget("lblSecond", BindingTypes.ForeColor)]
        public Color SecondLblForeColor { get { return setForeColor(IsSecondActive, IsSecondAppEnabled); } }

        /// 第3起動アプリケーションラベル前景色設定
        [IsBinding(true), BindingTarget("lblThird", BindingTypes.ForeColor)]
        public Color ThirdLblForeColor { get { return setForeColor(IsThirdActive, IsThirdAppEnabled); } }
        
        /// 第4起動アプリケーションラベル前景色設定
        [IsBinding(true), BindingTarget("lblFourth", BindingTypes.ForeColor)]
        public Color FourthLblForeColor { get { return setForeColor(IsFourthActive, IsFourthAppEnabled); } }
        
        /// 第5起動アプリケーションラベル前景色設定
        [IsBinding(true), BindingTarget("lblFifth", BindingTypes.ForeColor)]
        public Color FifthLblForeColor { get { return setForeColor(IsFifthActive, IsFifthAppEnabled); } }

        /// 第6起動アプリケーションラベル前景色設定
        [IsBinding(true), BindingTarget("lblSixth", BindingTypes.ForeColor)]
        public Color SixthLblForeColor { get { return setForeColor(IsSixthActive, IsSixthAppEnabled); } }

        /// 第1起動アプリケーションチェックボックスフォント設定
        [IsBinding(true), BindingTarget("chkFirst", BindingTypes.Font)]
        public Font FirstChkFont { get { return setFont(IsFirstActive); } }

        /// 第2起動アプリケーションチェックボックスフォント設定
        [IsBinding(true), BindingTarget("chkSecond", BindingTypes.Font)]
        public Font SecondChkFont { get { return setFont(IsSecondActive); } }

        /// 第3起動アプリケーションチェックボックスフォント設定
        [IsBinding(true), BindingTarget("chkThird", BindingTypes.Font)]
        public Font ThirdChkFont { get { return setFont(IsThirdActive); } }
        
        /// 第4起動アプリケーションチェックボックスフォント設定
        [IsBinding(true), BindingTarget("chkFourth", BindingTypes.Font)]
        public Font FourthChkFont { get { return setFont(IsFourthActive); } }
        
        /// 第5起動アプリケーションチェックボックスフォント設定
        [IsBinding(true), BindingTarget("chkFifth", BindingTypes.Font)]
        public Font FifthChkFont { get { return setFont(IsFifthActive); } }

        /// 第6起動アプリケーションチェックボックスフォント設定
        [IsBinding(true), BindingTarget("chkSixth", BindingTypes.Font)]
        public Font SixthChkFont { get { return setFont(IsSixthActive); } }

        /// 第1起動アプリケーションチェックボックス前景色設定
        [IsBinding(true), BindingTarget("chkFirst", BindingTypes.ForeColor)]
        public Color FirstChkForeColor { get { return setForeColor(IsFirstActive, IsFirstAppEnabled); } }

        /// 第2起動アプリケーションチェックボックス前景色設定
        [IsBinding(true), BindingTarget("chkSecond", BindingTypes.ForeColor)]
        public Color SecondChkForeColor { get { return setForeColor(IsSecondActive, IsSecondAppEnabled); } }

        /// 第3起動アプリケーションチェックボックス前景色設定
        [IsBinding(true), BindingTarget("chkThird", BindingTypes.ForeColor)]
        public Color ThirdChkForeColor { get { return setForeColor(IsThirdActive, IsThirdAppEnabled); } }
        
        /// 第4起動アプリケーションチェックボックス前景色設定
        [IsBinding(true), BindingTarget("chkFourth", BindingTypes.ForeColor)]
        public Color FourthChkForeColor { get { return setForeColor(IsFourthActive, IsFourthAppEnabled); } }
        
        /// 第5起動アプリケーションチェックボックス前景色設定
        [IsBinding(true), BindingTarget("chkFifth", BindingTypes.ForeColor)]
        public Color FifthChkForeColor { get { return setForeColor(IsFifthActive, IsFifthAppEnabled); } }

        /// 第6起動アプリケーションチェックボックス前景色設定
        [IsBinding(true)]
        [BindingTarget("chkSixth", BindingTypes.ForeColor)]
        public Color SixthChkForeColor { get { return setForeColor(IsSixthActive, IsSixthAppEnabled); } }

        /// 第1起動アプリケーション設定ボタンフォント設定
        [IsBinding(true), BindingTarget("btnEditFirst", BindingTypes.Font)]
        public Font FirstBtnFont { get { return setFont(IsFirstActive); } }

        /// 第2起動アプリケーション設定ボタンフォント設定
        [IsBinding(true), BindingTarget("btnEditSecond", BindingTypes.Font)]
        public Font SecondBtnFont { get { return setFont(IsSecondActive); } }

        /// 第3起動アプリケーション設定ボタンフォント設定
        [IsBinding(true), BindingTarget("btnEditThird", BindingTypes.Font)]
        public Font ThirdBtnFont { get { return setFont(IsThirdActive); } }
        
        /// 第4起動アプリケーション設定ボタンフォント設定
        [IsBinding(true), BindingTarget("btnEditFourth", BindingTypes.Font)]
        public Font FourthBtnFont { get { return setFont(IsFourthActive); } }
        
        /// 第6起動アプリケーション設定ボタンフォント設定
        [IsBinding(true), BindingTarget("btnEditSixth", BindingTypes.Font)]
        public Font SixthBtnFont { get { return setFont(IsSixthActive); } }

        /// 第1起動アプリケーション設定ボタン前景色設定
        [IsBinding(true), BindingTarget("btnEditFirst", BindingTypes.ForeColor)]
        public Color FirstBtnForeColor { get { return setForeColor(IsFirstActive, IsFirstAppEnabled); } }

        /// 第2起動アプリケーション設定ボタン前景色設定
        [IsBinding(true), BindingTarget("btnEditSecond", BindingTypes.ForeColor)]
        public Color SecondBtnForeColor { get { return setForeColor(IsSecondActive, IsSecondAppEnabled); } }

        /// 第3起動アプリケーション設定ボタン前景色設定
        [IsBinding(true), BindingTarget("btnEditThird", BindingTypes.ForeColor)]
        public Color ThirdBtnForeColor { get { return setForeColor(IsThirdActive, IsThirdAppEnabled); } }
        
        /// 第4起動アプリケーション設定ボタン前景色設定
        [IsBinding(true), BindingTarget("btnEditFourth", BindingTypes.ForeColor)]
        public Color FourthBtnForeColor { get { return setForeColor(IsFourthActive, IsFourthAppEnabled); } }

        /// 第6起動アプリケーション設定ボタン前景色設定
        [IsBinding(true), BindingTarget("btnEditSixth", BindingTypes.ForeColor)]
        public Color SixthBtnForeColor { get { return setForeColor(IsSixthActive, IsSixthAppEnabled); } }

        /// 流通ユーザ
        public string User
        {
            get
            {
                // Starts from the NoUser resource text, which is returned unless the third slot is
                // active.
                string usr = Resources.Statements.NoUser;
                // The third slot is cast to Com, so it must hold a Com-derived object or the
                // getter throws InvalidCastException.
                Com com = (Com)((ApplicationFlow)baseData).Sequence.Applications[(int)OrderOfApplications.Third];

                // While the third slot is inactive, NoUser is shown even if com.User holds a
                // value.
                if (com.IsActive)
                {
                    usr = com.User;
                }
                return usr;
            }
        }

        /// プロトコル
        public string Protocol 
        { 
            get 
            {
                // Starts empty; stays empty when the third slot is neither Jxc nor Zgn.
                string p = string.Empty;
                Com com = (Com)((ApplicationFlow)baseData).Sequence.Applications[(int)OrderOfApplications.Third];

                // Exact type comparison with GetType, so a subclass of Jxc or Zgn yields an empty
                // string just like any other Com type.
                if (com.GetType() == typeof(Jxc))
                {
                    p = Common.Protocol.Jxc.ToString();
                }
                else if(com.GetType() == typeof(DataAccess.ClassesV1.Zgn))
                {
                    p = Common.Protocol.Zgn.ToString();
                }
                
                // Stores the result in settingProtocol, which IsFifthAppEnabled reads, so reading
                // Protocol can change the fifth slot's enabled flag. Example: an empty result
                // means the fifth slot follows the type alone.
                settingProtocol = p;
                return p;
            } 
        }
        #endregion

        public override void Prepare()
        {
            // The base preparation runs first, and RepairValues on the record runs after it.
            base.Prepare();
            ((ApplicationFlow)baseData).RepairValues();
        }

        /// <summary>
        /// Sets the defaults: type NoTransmission and mode "New". settingProtocol stays unset, so
        /// Protocol must be read before IsFifthAppEnabled is evaluated.
        /// </summary>
        public ApplicationFlowEntity(object instance) : base(instance)
        {
            _applicationFlowType = ApplicationFlowTypes.NoTransmission;
            settingMode = "New";
        }

        /// <summary>
        /// Chains to the one-argument constructor, then replaces its defaults with the given mode
        /// and protocol.
        /// </summary>
        public ApplicationFlowEntity(object instance, string mode, string protocol) : this(instance) 
        {
            settingMode = mode;
            settingProtocol = protocol;

            // For "New" the type stays NoTransmission and no lookup runs; mode must be non-null or
            // this Equals call throws.
            if (settingMode.Equals("New"))
            {
                _applicationFlowType = ApplicationFlowTypes.NoTransmission;
                return;
            }
            
            // Any other mode, such as "Edit", loads the stored type by the flow's Name.
            AfpDa da = new AfpDa();
            // The field is assigned directly rather than through ApplicationFlowType, so loading
            // an existing flow clears no slots.
            this._applicationFlowType = da.GetApplicationFlowType(((ApplicationFlow)baseData).Name);
        }

        protected bool getIsApplicationActive(OrderOfApplications order)
        {
            // The enum value is used directly as the index into Sequence.Applications. The name
            // properties index 0 to 5 directly, so enum values and list positions must match.
            return ((ApplicationFlow)baseData).Sequence.Applications[(int)order].IsActive;
        }

        /// <summary>
        /// Writes the flag with no change check; the properties that call it apply isDifference
        /// first.
        /// </summary>
        protected void setIsApplicationActive(OrderOfApplications order, bool value)
        {
            ((ApplicationFlow)baseData).Sequence.Applications[(int)order].IsActive = value;
        }

        private Font setFont(bool isActive)
        {
            // Creates a new Font on every read: 9-point MS UI Gothic, bold for an active slot and
            // regular otherwise. Each slot's label, check box and button use the same rule.
            return new Font("MS UI Gothic", 9, isActive ? FontStyle.Bold : FontStyle.Regular);
        }

        private Color setForeColor(bool isActive, bool isEnabled)
        {
            // This default Color is always replaced by one of the three branches below.
            Color c = new Color();

            // An active slot or an enabled slot shows ControlText; only a slot that is both
            // inactive and disabled is greyed. Example: with type Receiving and slot two
            // unchecked, IsSecondAppEnabled is false, so the color is GrayText; once the slot is
            // checked, it is ControlText.
            if (isActive)
            {
                c = SystemColors.ControlText;
            }
            else if (isEnabled)
            {
                c = SystemColors.ControlText;
            }
            else
            {
                // Reached only when the slot is both inactive and disabled.
                c = SystemColors.GrayText;
            }

            return c;
        }
    }
}
