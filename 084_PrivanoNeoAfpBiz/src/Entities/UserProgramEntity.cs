/*
 * Adapts a UserProgram for form binding, where each bound property is attributed with the control
 * name and binding type it serves. The path and success-pattern properties read and write the
 * UserProgram and its FaultAction directly. The argument lists work differently: the constructor
 * copies them into two DataSets that the grids edit. Commit is the only step that writes those
 * DataSets back into the UserProgram. Dispose releases the two DataSets, so Commit has to run
 * before it.
 */
using System;
using System.Data;
using Privano.Neo.Afp.DataAccess.ClassesV1;
using Privano.Neo.Base.BusinessLogics.Entities;

namespace Privano.Neo.Afp.Biz.Entities
{
    /// <summary>
    /// Represents the definition of external program to be used for Application Flow Processing (AFP) as a data and method collection.
    /// </summary>
    public class UserProgramEntity : ApplicationEntity, IDisposable
    {
        /// <summary>
        /// Both DataSets are created in the constructor, owned by this entity and released in
        /// Dispose. They are set to null once disposed.
        /// </summary>
        protected DataSet _programArguments;
        protected DataSet _faultProgramArguments;

        /// <summary>
        /// Gets or sets the file path of the external program.
        /// </summary>
        // set() は Tag を使わずに直接メンバ名を指定する
        [IsBinding(true), BindingTarget("txtProgramPath", BindingTypes.Text)]
        public string ProgramPath
        {
            get
            {
                return ((UserProgram)this.baseData).ProgramPath;
            }
            set
            {
                // The value is written only when isDifference reports a change, so assigning an
                // equal value leaves the base data untouched.
                if (this.isDifference(((UserProgram)this.baseData).ProgramPath, value))
                {
                    ((UserProgram)this.baseData).ProgramPath = value;
                }
            }
        }

        /// <summary>
        /// Gets the arguments to be passed to the external program.
        /// </summary>
        [IsBinding(true), BindingTarget("grdProgramArguments", BindingTypes.SourceTable)]
        public DataSet ProgramArguments
        {
            get
            {
                return _programArguments;
            }
            // Assignments are discarded. Grid edits reach the DataSet through its rows, and the
            // field keeps the instance built in the constructor.
            set
            {
            }
        }

        [IsBinding(true), BindingTarget("grdProgramArguments", BindingTypes.UnderlyingTable)]
        public string ProgramArgumentsMember
        {
            get
            {
                // Shares the grdProgramArguments target with ProgramArguments; the string names
                // the table inside that DataSet that the grid shows.
                return "ArgumentsTable";
            }
        }

        [IsBinding(true), BindingTarget("txtSuccessCodePattern", BindingTypes.Text)]
        public string SuccessCodePattern
        {
            get
            {
                // Reads through FaultAction, which must be non-null here, in the setter and in the
                // constructor.
                return ((UserProgram)this.baseData).FaultAction.SuccessCodePattern;
            }
            set
            {
                if (this.isDifference(((UserProgram)this.baseData).FaultAction.SuccessCodePattern, value))
                {
                    ((UserProgram)this.baseData).FaultAction.SuccessCodePattern = value;
                }
            }
        }

        [IsBinding(true), BindingTarget("txtFaultProgramPath", BindingTypes.Text)]
        public string FaultProgramPath
        {
            get
            {
                return ((UserProgram)this.baseData).FaultAction.ProgramPath;
            }
            set
            {
                if (this.isDifference(((UserProgram)this.baseData).FaultAction.ProgramPath, value))
                {
                    ((UserProgram)this.baseData).FaultAction.ProgramPath = value;
                }
            }
        }

        [IsBinding(true), BindingTarget("grdFaultProgramArguments", BindingTypes.SourceTable)]
        public DataSet FaultProgramArguments
        {
            get
            {
                return _faultProgramArguments;
            }
            set
            {
            }
        }

        [IsBinding(true), BindingTarget("grdFaultProgramArguments", BindingTypes.UnderlyingTable)]
        public string FaultProgramArgumentsMember
        {
            get
            {
                // Same table name as for the main argument grid, applied to the fault arguments
                // DataSet.
                return "ArgumentsTable";
            }
        }

        public void Commit()
        {
            var data = ((UserProgram)this.baseData);
            // input and output start at 0 and are passed by ref. They stay 0 unless setArguments
            // assigns them.
            var input = 0;
            var output = 0;
            string[] arguments = null;
            // Converts the edited grid rows back into an argument array and the input and output
            // indexes.
            this.setArguments(_programArguments, ref arguments, ref input, ref output);
            data.IndexOfInput = input;
            data.IndexOfOutput = output;
            data.ProgramArguments = arguments;
            var fault = data.FaultAction;
            // The fault overload takes no input or output indexes, so FaultAction receives only
            // its argument list.
            this.setArguments(_faultProgramArguments, ref arguments);
            fault.ProgramArguments = arguments;
        }

        /// <summary>
        /// Runs base.Dispose first, then releases this class's DataSets.
        /// </summary>
        public override void Dispose()
        {
            // 基クラスを呼びだす
            base.Dispose();
            // 当クラスを Dispose する
            Logging.DebugBegan();
            // The null check and reset let Dispose run more than once, for example explicitly and
            // then from the finalizer, without disposing a set twice.
            if (this._programArguments != null)
            {
                this._programArguments.Dispose();
                this._programArguments = null;
            }
            if (this._faultProgramArguments != null)
            {
                this._faultProgramArguments.Dispose();
                this._faultProgramArguments = null;
            }
        }

        public UserProgramEntity(UserProgram instance)
            : base(instance)
        {
            // The main arguments are built together with their input and output indexes. The fault
            // arguments in the next line are built from the list alone, matching the two
            // setArguments overloads in Commit.
            this._programArguments = this.getArguments(instance.ProgramArguments, instance.IndexOfInput, instance.IndexOfOutput);
            this._faultProgramArguments = this.getArguments(instance.FaultAction.ProgramArguments);
        }

        ~UserProgramEntity()
        {
            // Disposes from the finalizer so the DataSets are released even when Dispose was never
            // called; base.Dispose also runs on this path.
            Logging.DebugBegan();
            this.Dispose();
        }
    }
}
