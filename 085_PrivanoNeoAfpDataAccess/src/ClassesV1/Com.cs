/*
 * Base class for communication steps. It holds the user and file settings, a fault action and a
 * no-receive-file action, and the receive information used to check results. Callers are expected
 * to call Preexecute before a run, because hasErrorAfterExecution reads the accessor and data set
 * it stores. Subclasses set programPath, which the pre-run check requires to point at an existing
 * file, and may override the argument builder and both checks. Setting SendOrReceive also selects
 * the success-code pattern that the fault action uses to judge the return code.
 */
using System;
using System.IO;
using System.Data;
using System.Xml.Serialization;
using Privano.Neo.Afp.DataAccess.ClassesV1.Attributes;

namespace Privano.Neo.Afp.DataAccess.ClassesV1
{
	/// <summary>
	/// NeoAmpé§åì∞åjé⁄ÇÃêeÉNÉâÉX
	/// </summary>
	[XmlInclude(typeof(Jxc))]
	[XmlInclude(typeof(Zgn))]
	[XmlInclude(typeof(BranchAction))]
	public class Com : ApplicationUnit
	{
		protected string _protocol;
		protected string _user;
		protected string _file;

		#region Jxc.exeÇÃé¿çsé©ëÃÇÃéËîèÇ¢å˚èCê≥
		/// <summary>
		/// Path of the program a subclass runs. It starts empty, so the base pre-run check fails
		/// until a subclass sets it.
		/// </summary>
		protected string programPath;
		#endregion

		#region Properties
		/// <summary>
		/// Not serialized, only bound to a label.
		/// </summary>
		[XmlIgnore]
		[IsBinding(true)]
		[BindingTarget("lblProtocol", BindingTypes.Text)]
		public string Protocol
		{
			get { return this._protocol; }
			set
			{
				try
				{
					if (this.isDifference(this._protocol, value))
					{
						this._protocol = value;
					}
				}
				catch (Exception ex)
				{
					throw ex;
				}
			}	// set
		}	// Protocol

		[XmlElement(Type = typeof(string), IsNullable=true)]
		[IsBinding(true)]
		[BindingTarget("txtUser", BindingTypes.Text)]
		public string User
		{
			get { return this._user; }
			set
			{
				try
				{
					if (this.isDifference(this._user, value))
					{
						this._user = value;
					}
				}
				catch (Exception ex)
				{
					throw ex;
				}
			}	// set
		}	// User

		[XmlElement(Type = typeof(string), IsNullable=true)]
		[IsBinding(true)]
		[BindingTarget("txtFile", BindingTypes.Text)]
		public string File
		{
			get { return this._file; }
			set
			{
				try
				{
					if (this.isDifference(this._file, value))
					{
						this._file = value;
					}
				}
				catch (Exception ex)
				{
					throw ex;
				}
			}	// set
		}	// File

		/// <summary>
		/// Backing field that the getter turns from null into an empty string on first read.
		/// </summary>
		protected string sendOrReceive;
		[XmlElement(Type = typeof(string), IsNullable=true)]
		public string SendOrReceive
		{
			get
			{
				if (this.sendOrReceive == null)
				{
					this.sendOrReceive = string.Empty;
				}	// if
				return this.sendOrReceive;
			}
			// Receive selects the receive pattern, or the no-receive-file pattern when
			// NoReceiveFileType is already true; any other value selects the default pattern. A
			// later change to NoReceiveFileType does not update the pattern until this setter runs
			// again. FaultAction must already exist.
			set
			{
				this.sendOrReceive = value;
				if (this.sendOrReceive.Equals(Privano.Neo.Afp.DataAccess.SendOrReceive.Receive.ToString()))
				{
					this.FaultAction.SuccessCodePattern = Privano.Neo.Afp.DataAccess.Resources.Index.ReceiveSuccessCodePattern;
					if (this.NoReceiveFileType)
					{
						this.FaultAction.SuccessCodePattern = Privano.Neo.Afp.DataAccess.Resources.Index.NoReceiveFileTrueSuccessCodePattern;
					}	// if
				}	// if
				else
				{
					this.FaultAction.SuccessCodePattern = Privano.Neo.Afp.DataAccess.Resources.Index.DefaultSuccessCodePattern;
				}	// else
			}	// set
		}	// SendOrReceive

		protected bool _noReceiveFileType;
		[XmlElement(Type = typeof(bool))]
		[IsBinding(true)]
		[BindingTarget("pnlIsNoReceiveFileType", BindingTypes.SelectedCheckedValue)]
		public bool NoReceiveFileType
		{
			get { return this._noReceiveFileType; }
			set
			{
				// Changes only the flag; the fault action's success-code pattern is picked when
				// SendOrReceive is set.
				if (this.isDifference(this._noReceiveFileType, value))
				{
					this._noReceiveFileType = value;
				}	// if
			}	// set
		}	// NoReceiveFileType

		/// <summary>
		/// These two constant values are what the two radio buttons bind as their checked values,
		/// next to the panel binding of NoReceiveFileType.
		/// </summary>
		[XmlIgnore]
		[IsBinding(true)]
		[BindingTarget("rdoIsNoReceiveFileTrue", BindingTypes.CheckedValue)]
		public bool IsNoReceiveFileTrue
		{
			get { return true; }
		}	// IsNoReceiveFileTrue

		[XmlIgnore]
		[IsBinding(true)]
		[BindingTarget("rdoIsNoReceiveFileFalse", BindingTypes.CheckedValue)]
		public bool IsNoReceiveFileFalse
		{
			get { return false; }
		}	// IsNoReceiveFileFalse

		/// <summary>
		/// Both actions are created inactive in the constructor, and the bound proxy properties
		/// below need them to be non-null.
		/// </summary>
		[XmlElement(Type = typeof(BranchAction))]
		public BranchAction FaultAction { get; set; }

		[XmlElement(Type = typeof(BranchAction))]
		public BranchAction NoReceiveFileAction { get; set; }

		[XmlIgnore]
		[IsBinding(true)]
		[BindingTarget("chkIsFaultActionActive", BindingTypes.Checked)]
		public bool IsFaultActionActive
		{
			get { return this.FaultAction.IsActive; }
			set
			{
				try
				{
					if (this.isDifference(this.FaultAction.IsActive, value))
					{
						this.FaultAction.IsActive = value;
					}
				}
				catch (Exception ex)
				{
					throw ex;
				}
			}	// set
		}	// IsFaultActionActive

		[XmlIgnore]
		[IsBinding(true)]
		[BindingTarget("txtFaultProgramPath", BindingTypes.Text)]
		public string FaultActionProgramPath
		{
			get { return this.FaultAction.ProgramPath; }
			set
			{
				try
				{
					if (this.isDifference(this.FaultAction.ProgramPath, value))
					{
						this.FaultAction.ProgramPath = value;
					}
				}
				catch (Exception ex)
				{
					throw ex;
				}
			}	// set
		}	// FaultActionProgramPath

		[XmlIgnore]
		public string[] FaultActionProgramArguments
		{
			get { return this.FaultAction.ProgramArguments; }
			protected set
			{
			}	// set
		}	// FaultActionProgramArguments

		[XmlIgnore]
		[IsBinding(true)]
		[BindingTarget("chkIsNoReceiveFileActionActive", BindingTypes.Checked)]
		public bool IsNoReceiveFileActionActive
		{
			get { return this.NoReceiveFileAction.IsActive; }
			set
			{
				try
				{
					if (this.isDifference(this.NoReceiveFileAction.IsActive, value))
					{
						this.NoReceiveFileAction.IsActive = value;
					}
				}
				catch (Exception ex)
				{
					throw ex;
				}
			}	// set
		}	// IsNoReceiveFileActionActive

		[XmlIgnore]
		[IsBinding(true)]
		[BindingTarget("txtNoReceiveFileProgramPath", BindingTypes.Text)]
		public string NoReceiveFileActionProgramPath
		{
			get { return this.NoReceiveFileAction.ProgramPath; }
			set
			{
				try
				{
					if (this.isDifference(this.NoReceiveFileAction.ProgramPath, value))
					{
						this.NoReceiveFileAction.ProgramPath = value;
					}
				}
				catch (Exception ex)
				{
					throw ex;
				}
			}	// set
		}	// NoReceiveFileActionProgramPath

		[XmlIgnore]
		public string[] NoReceiveFileActionProgramArguments
		{
			// The setter discards assignments; the value always comes from the action.
			get { return this.NoReceiveFileAction.ProgramArguments; }
			protected set
			{
			}	// set
		}	// NoReceiveFileActionProgramArguments

		/// <summary>
		/// Supplied by Preexecute and used by hasErrorAfterExecution outside normal execution; both
		/// stay null until Preexecute is called.
		/// </summary>
		public ReceiveInformationDa ReceiveInformationAccessor { get; set; }

		public DataSet ReceiveInformation { get; set; }
		#endregion	// Properties

		#region Methods
		/// <summary>
		/// Ç`ÇmÇeé¿çs ëOÇÃÉrÉWÉlÉXÉGÉâÅ[åüèÿ
		/// </summary>
		/// <returns>ÉGÉâÅ[ó†ï™bool</returns>
		protected virtual bool hasErrorBeforeExecution(object data)
		{
			Logging.DebugBegan();
			bool returnValue = false;
			// The name is fully qualified because the class's own File property would hide
			// System.IO.File.
			if (!System.IO.File.Exists(this.programPath))
			{
				// 20201600:Ç`ÇmÇeçsó†âÒÇµÇ≈ÇÕÅ@ÇmÇeçsì‡ÇÃÉpÉåÅ[É^Ç™ïsê≥Ç≈Ç∑ÅB $(1) $(2) $(3) $(4)
				StaticData.PutError("20201600", new string[] { this.Parent.Parent.Name, this.ApplicationType, this.Name, this.programPath });
				returnValue = true;
			}	// if
			return returnValue;
		}	// hasErrorBeforeExecution()

		/// <summary>
		/// Ç`ÇmÇeé¿çs å„ÇÃÉrÉWÉlÉXÉGÉâÅ[åüèÿ
		/// </summary>
		/// <returns>ÉGÉâÅ[ó†ï™bool</returns>
		protected virtual bool hasErrorAfterExecution()
		{
			Logging.DebugBegan();
			bool returnValue = false;

			// åãâ ÉRÅ[Éhåüèÿ
			if (this.FaultAction.CheckValue(this.ReturnCode) != 0)
			{
				// 20201650:îºìTã @(1)  $(2) $(3) $(4) $(5)
				StaticData.PutError("20201650", new string[] { this.Parent.Parent.Name, this.Name, this.User, this.File, this.ReturnCode.ToString() });
				returnValue = true;
			}	// if
			else
			{
				// í èÌÉ‚Å[Éhà»äOÇÃèÍçáÇ…éÛêMëŒè€ÉtÉ@ÉCÉãÇ™ë∂ç›ÇµÇ»Ç©Ç¡ÇΩéûÇÃèàóùÇí«â¡
				if (StaticData.ExecutionType != ApplicationFlowExecutionTypes.Normal)
				{
					this.ReceiveInformationAccessor.Reread(this.ReceiveInformation, this.User);
					if (this.ReceiveInformationAccessor.CountProcessing(this.ReceiveInformation, StaticData.Files) <= 0)
					{
						// Return code 7 is set here, so callers see it as the step's result.
						this.ReturnCode = 7;

						// 20201652:îºìTã @(1)  $(2) $(3) $(4) $(5) $(6) $(7) $(8) $(9) $(10) $(11) $(12)
						StaticData.PutError("20201652", new string[] { this.Parent.Parent.Name, this.Name, this.User, this.File });
						returnValue = true;
					}	// if
				}	// if
			}	// else
			return returnValue;
		}	// hasErrorAfterExecution()

		/// <summary>
		/// ÉAÉvÉäãNìÆà¯êîÇÃê∂ê¨
		/// </summary>
		/// <returns>ÉAÉvÉäãNìÆà¯êî</returns>
		protected virtual string buildArguments(object user, object file)
		{
			Logging.DebugBegan();
			return string.Empty;
		}	// buildArguments()
		#endregion	// Methods

		#region Constructors
		public Com() : this(typeof(Com)) { }

		/// <summary>
		/// Lets subclasses pass their own type to the base class. Both branch actions start
		/// inactive and the receive information stays null until Preexecute.
		/// </summary>
		public Com(Type type) : base(type)
		{
			this._protocol = string.Empty;
			this._name = string.Empty;
			this._user = string.Empty;
			this._file = string.Empty;

			this.FaultAction = new BranchAction();
			this.FaultAction.IsActive = false;
			this.NoReceiveFileAction = new BranchAction();
			this.NoReceiveFileAction.IsActive = false;

			this.ReceiveInformationAccessor = null;
			this.ReceiveInformation = null;

			#region Jxc.exeÇÃé¿çsé©ëÃÇÃéËîèÇ¢å˚èCê≥
			this.programPath = string.Empty;
			#endregion
		}	// Com()

		/// <summary>
		/// Ç›ÇÒçëå`ë§Ç≈óLå¯ÇÊ...
		/// </summary>
		public override void SetFixedValues()
		{
			base.SetFixedValues();
		}	// SetFixedValues()
		#endregion	// Constructors

		#region Overridden Methods
		public override void RepairValues()
		{
			base.RepairValues();
			// Trims user and file with the shared whitespace set before both branch actions repair
			// their own values.
			this._user = this._user.Trim(StaticData.WhiteSpaceCollapse);
			this._file = this._file.Trim(StaticData.WhiteSpaceCollapse);
			this.FaultAction.RepairValues();
			this.NoReceiveFileAction.RepairValues();
		}	// RepairValues()

		/// <summary>
		/// éÛêMëŒè€ÉtÉ@ÉCÉãä«óùÉNÉâÉXÇ∆åvé¸Ç¡ÇΩÉfÅ[É^ÉZÉbÉgÇ≈Execute()ÇìÆçÏÇ≥ÇπÇÈëOÇÃèÄîıÇçsÇ§
		/// </summary>
		/// <param name="ri">ReceiveInformationDaÉNÉâÉXÇÃÉCÉìÉXÉ^ÉìÉX</param>
		/// <param name="ds">DataSetÉCÉìÉXÉ^ÉìÉX</param>
		public virtual void Preexecute(ReceiveInformationDa ri, DataSet ds)
		{
			this.ReceiveInformationAccessor = ri;
			this.ReceiveInformation = ds;
		}	// Preexecute(*)

		/// <summary>
		/// The base run only calls the base Execute and logs; the actual transfer is left to
		/// subclasses.
		/// </summary>
		public override void Execute()
		{
			base.Execute();
			Logging.DebugBegan();
			Logging.DebugFinishing();
		}	// Execute(*)
		#endregion	// Overridden Methods
	}	// Com
}	// namespace Privano.Neo.Afp.DataAccess.ClassesV1
