/*
 * Merge concatenates the received files of the job named by the Jxc step, earliest first, into one
 * output file. UserProgram runs an external program with a quoted argument string, polls it until
 * exit or abort, and runs FaultAction when FaultAction.CheckValue does not place the return code
 * within scope. Both report progress and errors through StaticData. Once past their early checks,
 * both write real-time information and append a result record through RecentResult.
 * StaticData.RequestedAbort is polled throughout and turns the return code into Cancelled.
 * UserProgram edits its arguments through a DataTable that GetProgramArgumentsTable must build
 * before SetProgramArgumentsTable writes it back.
 */
using System;
using System.IO;
using System.Text;
using System.Xml;
using System.Xml.Serialization;
using System.Data;

namespace Privano.Neo.Afp.DataAccess.ClassesV1
{
  /// <summary>
  /// 結合を実行するクラスです。
  /// <para>You can find sample code below about how to use this.
  /// <br><br><bf>Usage</bf></br>
  /// </para>
  /// </summary>
  /// <example>
  /// <code>
  ///  DataSet ds = new DataSet();
  ///        .....
  /// Merge merge = new Merge();
  /// merge.MergingFiles = ds;
  /// merge.Execute();
  /// </code>
  /// </example>
  [XmlInclude(typeof(BranchAction))]
  public class Merge : ApplicationUnit
  {
    #region Properties or Fields or Collections

    /// <summary>
    /// Chunk size in bytes for copying. The abort flag is checked after each read and before its
    /// write, so an abort stops within one 1000-byte chunk of the current file, and that last chunk
    /// is not written.
    /// </summary>
    private const int IO_BUFFER = 1000;

    /// <summary>
    /// Must be set before Execute, and only its first table is read. The code expects columns File,
    /// State, ReceivedDateTime, DocumentFormat, DocumentType and the receive data file name, plus
    /// string file paths at column positions 6, 7 and 8.
    /// </summary>
    [XmlIgnore]
    public DataSet MergingFiles { get; set; }
    /// <summary>
    /// Name of the received file being copied. It is reset to empty only after the copy loop ends,
    /// so after a failure in the middle of a copy it still names the file that was in progress.
    /// </summary>
    [XmlIgnore]
    public string CauseFileName { get; protected set; }

    #endregion

    #region - Constructor -

    /// <summary>
    /// A new Merge starts inactive and with no cause file.
    /// </summary>
    public Merge()
      : base(typeof(Merge))
    {
      _name = Resources.ApplicationTypes.Merge;
      IsActive = false;

      CauseFileName = string.Empty;
    }

    #endregion

    #region - Public members -
    /// <summary>
    /// Replaces the name and application type with fixed resource values after the base step has
    /// set its own.
    /// </summary>
    public override void SetFixedValues()
    {
      base.SetFixedValues();

      this.Name = Resources.ApplicationTypes.NameOfMerge;
      this.ApplicationType = Resources.ApplicationTypes.Merge;
    }

    public override void Execute()
    {
      Logging.DebugBegan();

      string startDateTime = string.Empty;
      CauseFileName = string.Empty;

      this.doEvents();

      // The Jxc step is taken from a fixed slot of the parent's application list. Its File selects
      // which received rows are merged, and its User and File label the progress messages. This
      // lookup and the filter run before the try, so exceptions here reach the caller directly.
      Jxc jxc = (Jxc)this.Parent.Applications[(int)ApplicationSequence.OrderOfApplications.Jxc];

      DataView dvMergingFiles
        = new DataView(MergingFiles.Tables[0]);
      // Keeps only rows for the Jxc file whose State is Received, Decompressed or Transferred. The
      // three states are passed as format values into QualifyWhereCondition.
      dvMergingFiles.RowFilter
        = Privano.Neo.Utility.QualifyWhereCondition("File = '{0}' AND State IN ('{1}','{2}','{3}')", 
          jxc.File, "Received", "Decompressed", "Transferred" );
      // Ascending receive time fixes the concatenation order, so the earliest received file comes
      // first in the output.
      dvMergingFiles.Sort = "ReceivedDateTime";
      // With nothing to merge, the step returns at once with no progress message, real-time update
      // or result record, and ReturnCode keeps whatever value it had.
      if (dvMergingFiles.Count == 0)
      {
        dvMergingFiles.Dispose();
        return;
      }

      // The output name depends on the flow and this step's Position. It is computed before the
      // try and reported in progress messages, in the error path and in the result record.
      string outputDataFileName = DataFiles.CreateOutputDataFileName(Parent.Parent, Position);
      string inputDataFileName = string.Empty;

      string docFormat = string.Empty;
      string docType = string.Empty;

      try
      {
        // Format and type come from the earliest row only and are used just to label progress
        // messages.
        docFormat = (string)dvMergingFiles[0]["DocumentFormat"];
        docType = (string)dvMergingFiles[0]["DocumentType"];

        FileInfo outputDataFile = new FileInfo(outputDataFileName);
        // The output folder is created on demand, so the first merge into a new location does not
        // fail on a missing directory.
        if (!outputDataFile.Directory.Exists)
        {
          outputDataFile.Directory.Create();
        }

        byte[] buffer = new byte[IO_BUFFER];
        int size = 0;

        this.doEvents();
        StaticData.PutProgress(
          ProgressMessageIds.Merging,
          Parent.Parent.Name, this.Name, jxc.User, jxc.File, docFormat, docType, outputDataFileName);
        // The start time for the result record comes from StaticData.Log.OperationDatetime,
        // formatted for SQL statements.
        startDateTime = Common.FormatDateTime(Common.StatementsType.Sql, StaticData.Log.OperationDatetime);

        // Real-time information is preset with an empty program path and marked started with no
        // input and the output name. SetEnded at the end of Execute is its counterpart.
        StaticData.GetRealTimeInformation().Preset(Parent.Parent, this, string.Empty);
        StaticData.GetRealTimeInformation().SetStarted(string.Empty, outputDataFileName);
        StaticData.GetRealTimeInformation().Write();

        // All selected files go into one output stream opened once; each input is opened, copied
        // and closed in turn.
        using (FileStream foutput = outputDataFile.OpenWrite())
        {
          foreach (DataRowView drv in dvMergingFiles)
          {
            // Name of merging file
            CauseFileName = drv[ReceiveInformation.Columns.ReceiveDataFileName.ToString()].ToString();
            // The source path is chosen by column position: column 8 if non-empty, else 7 if
            // non-empty, else 6. For example, 8 = "" and 7 = "a.dec" picks "a.dec". The values are
            // cast to string, so these columns must hold strings, not DBNull.
            if (((string)drv[8]).Equals(string.Empty))
            {
              if (((string)drv[7]).Equals(string.Empty))
              {
                  inputDataFileName = (string)drv[6];
              }
              else
              {
                  inputDataFileName = (string)drv[7];
              }
            }
            else
            {
              inputDataFileName = (string)drv[8];
            }
            FileInfo inputDataFile = new FileInfo(inputDataFileName);
            using (FileStream finput = inputDataFile.OpenRead())
            {
              // Read returns 0 at end of file, which ends the loop. A partial last chunk is
              // written with its real size, so a 2500-byte file goes out as 1000, 1000 and 500
              // bytes.
              while ((size = finput.Read(buffer, 0, buffer.Length)) > 0)
              {
                if (StaticData.RequestedAbort)
                {
                  break;
                }
                foutput.Write(buffer, 0, size);
              }
            }
            // The inner break only leaves the current file. This second check stops the outer loop
            // so the remaining files are skipped, leaving a partial output.
            if (StaticData.RequestedAbort)
            {
              break;
            }
            this.doEvents();
          }
          // Reached both after all files and after an abort break, so CauseFileName is empty
          // whenever the copy loop ends without an exception.
          CauseFileName = string.Empty;
        }

        this.doEvents();
        StaticData.PutProgress(
          ProgressMessageIds.Merged,
          Parent.Parent.Name, this.Name, jxc.User, jxc.File, docFormat, docType, outputDataFileName);
      }
      catch (ApplicationFlowException exApp)
      {
        // ApplicationFlowException is passed up unchanged and skips everything after the try,
        // including the real-time end and the result record.
        throw exApp;
      }
      catch (Exception exUnexpected)
      {
        // Any other error still reports Merged progress, logs the exception, puts error 20201801
        // with the input file being read, and marks the step abnormal with
        // AbnormalAfterTransmission. Execution then falls through to the end-of-step reporting.
        StaticData.PutProgress(
          ProgressMessageIds.Merged,
          Parent.Parent.Name, this.Name, jxc.User, jxc.File, docFormat, docType, outputDataFileName);
        Logging.DebugException(exUnexpected);
        StaticData.PutError("20201801",
          Parent.Parent.Name, this.Name, inputDataFileName, exUnexpected.Message);
        this.EndedNormally = false;
        this.ReturnCode = (int)ApplicationFlowReturnCodes.AbnormalAfterTransmission;
      }

      // An abort overrides any earlier return code, including the AbnormalAfterTransmission set by
      // the catch.
      if (StaticData.RequestedAbort)
      {
        this.ReturnCode = (int)ApplicationFlowReturnCodes.Cancelled;
      }
      // Closes the real-time information started before the copy, using the final ReturnCode.
      StaticData.GetRealTimeInformation().SetEnded(string.Empty, outputDataFileName, this.ReturnCode);
      StaticData.GetRealTimeInformation().Write();
      // The result record names only the last input file attempted, because inputDataFileName is
      // overwritten for each row.
      using (RecentResult recent = new RecentResult())
      {
        ResultMerge result = new ResultMerge()
        {
          Flow = Parent.Parent.Name,
          StartDateTime = startDateTime,
          InputDataFileName = inputDataFileName,
          Name = this.Name,
          ExitCode = this.ReturnCode,
          OutputDataFileName = outputDataFileName
        };
        recent.ResultAppendMerge(result);
      }

      dvMergingFiles.Dispose();
    }
    #endregion
  }

  /// <summary>
  /// 外部プログラムを実行するクラスです。
  /// <para>You can find sample code below about how to use this.
  /// <br><br><bf>Usage</bf></br>
  /// </para>
  /// </summary>
  /// <example>
  /// <code>
  ///        UserProgram program = new UserProgram();
  ///        .....
  ///        program.Execute();
  ///        .....
  /// </code>
  /// </example>
  [XmlInclude(typeof(BranchAction))]
  public class UserProgram : ApplicationUnit, IDisposable
  {
    #region Properties or Fields or Collections

    /// <summary>
    /// Row count the argument table is padded to, and the size of the scratch array in
    /// SetProgramArgumentsTable. The table must not hold more rows than this, or that array is
    /// overrun.
    /// </summary>
    [XmlIgnore]
    public int ARGUMENT_MAX_SIZE = 50;

    /// <summary>
    /// 1-based positions in the argument list where the input and output data file names are
    /// substituted. 0, the default, means none.
    /// </summary>
    protected int _indexOfInput;
    protected int _indexOfOutput;

    protected string _programPath;
    protected string[] _programArguments;
    /// <summary>
    /// Editable copy of the arguments, built by GetProgramArgumentsTable and read back by
    /// SetProgramArgumentsTable. It is owned here and freed by Dispose or by the next build.
    /// </summary>
    protected DataTable _programArgumentsTable;

    /// <summary>
    /// Data file names resolved by buildArguments just before launch. They are reused in progress
    /// messages, errors and result records.
    /// </summary>
    protected string _input;
    protected string _output;

    /// <summary>
    /// プログラム パスを取得・設定します。
    /// </summary>
    [XmlElement(Type = typeof(string), IsNullable = true)]
    [Attributes.IsBinding(true), Attributes.BindingTarget("txtProgramPath", Attributes.BindingTypes.Text)]
    public String ProgramPath
    {
      get
      {
        return _programPath;
      }
      set
      {
        // Assigns only when isDifference reports a change; the same guard wraps each editable
        // property below.
        try
        {
          if (isDifference(this._programPath, value))
          {
            _programPath = value;
          }
        }
        catch (System.Exception ex)
        {
          throw ex;
        }
      }
    }

    /// <summary>
    /// 引数の配列を取得・設定します。
    /// </summary>
    [XmlElement(Type = typeof(string[]))]
    public string[] ProgramArguments
    {
      get
      {
        // The getter never returns null: a null field is replaced by an empty array, which is then
        // stored.
        if (_programArguments == null)
        {
          _programArguments = new string[0];
        }
        return _programArguments;
      }

      set
      {
        try
        {
          if (isDifference(this._programArguments, value))
          {
            _programArguments = value;
          }
        }
        catch (System.Exception ex)
        {
          throw ex;
        }
      }
    }

    /// <summary>
    /// 入力データファイルの引数の位置を取得・設定します。
    /// </summary>
    [XmlElement(Type = typeof(int))]
    [Attributes.IsBinding(true), Attributes.BindingTarget("txtIndexOfInput", Attributes.BindingTypes.Text)]
    public int IndexOfInput
    {
      get
      {
        return _indexOfInput;
      }
      set
      {
        try
        {
          if (isDifference(_indexOfInput, value))
          {
            _indexOfInput = value;
          }
        }
        catch (System.Exception ex)
        {
          throw ex;
        }
      }
    }

    /// <summary>
    /// 出力データファイルの引数の位置を取得・設定します。
    /// </summary>
    [XmlElement(Type = typeof(int))]
    [Attributes.IsBinding(true), Attributes.BindingTarget("txtIndexOfOutput", Attributes.BindingTypes.Text)]
    public int IndexOfOutput
    {
      get
      {
        return _indexOfOutput;
      }
      set
      {
        try
        {
          if (isDifference(_indexOfOutput, value))
          {
            _indexOfOutput = value;
          }
        }
        catch (System.Exception ex)
        {
          throw ex;
        }
      }
    }

    /// <summary>
    /// 失敗時の実行ルールを取得・設定します。
    /// </summary>
    [XmlElement(Type = typeof(BranchAction))]
    public BranchAction FaultAction { get; set; }

    /// <summary>
    /// 失敗時のプログラムを実行することを示す値を取得・設定します。
    /// </summary>
    [XmlIgnore]
    [Attributes.IsBinding(true), Attributes.BindingTarget("chkIsFaultActionActive", Attributes.BindingTypes.Checked)]
    public bool IsFaultActionActive
    {
      get
      {
        // These properties read and write FaultAction directly, so they depend on FaultAction
        // being non-null; the constructor always creates one.
        return FaultAction.IsActive;
      }
      set
      {
        try
        {
          if (isDifference(FaultAction.IsActive, value))
          {
            FaultAction.IsActive = value;
          }
        }
        catch (System.Exception ex)
        {
          throw ex;
        }
      }
    }

    /// <summary>
    /// 失敗時のプログラム パスを取得・設定します。
    /// </summary>
    [XmlIgnore]
    [Attributes.IsBinding(true), Attributes.BindingTarget("txtFaultActionProgramPath", Attributes.BindingTypes.Text)]
    public string FaultActionProgramPath
    {
      get
      {
        return FaultAction.ProgramPath;
      }
      set
      {
        try
        {
          if (isDifference(FaultAction.ProgramPath, value))
          {
            FaultAction.ProgramPath = value;
          }
        }
        catch (System.Exception ex)
        {
          throw ex;
        }
      }
    }

    /// <summary>
    /// 失敗時のプログラムに渡す引数の文字列を配列に格納して取得します。
    /// </summary>
    [XmlIgnore]
    public string[] FaultActionProgramArguments
    {
      get
      {
        return FaultAction.ProgramArguments;
      }
      // The setter discards its value, so the arguments can only be changed through FaultAction
      // itself.
      protected set
      {
      }
    }
    #endregion

    #region - Constructor -
    /// <summary>
    /// Defaults give no input or output substitution, an empty program path and an active fault
    /// action.
    /// </summary>
    public UserProgram()
      : base(typeof(UserProgram))
    {
      _programArgumentsTable = null;

      _input = string.Empty;
      _output = string.Empty;
      _indexOfInput = 0;
      _indexOfOutput = 0;

      _programPath = string.Empty;

      FaultAction = new BranchAction() { IsActive = true };
    }
    #endregion

    #region - Public members -
    public override void SetFixedValues()
    {
      base.SetFixedValues();

      this.ApplicationType = Resources.ApplicationTypes.UserProgram;
    }

    /// <summary>
    /// Trims the WhiteSpaceCollapse characters from the program path and lets the fault action
    /// repair its own values.
    /// </summary>
    public override void RepairValues()
    {
      base.RepairValues();

      _programPath = _programPath.Trim(StaticData.WhiteSpaceCollapse);
      FaultAction.RepairValues();
    }

    /// <summary>
    /// Only the cached argument table is released. A second call does nothing because the field is
    /// set to null.
    /// </summary>
    public void Dispose()
    {
      Logging.DebugBegan();

      if (_programArgumentsTable != null)
      {
        _programArgumentsTable.Dispose();
        _programArgumentsTable = null;
      }
    }

    /// <summary>
    /// This will call User Program for specified index of application.
    /// </summary>
    public override void Execute()
    {
      base.Execute();

      Logging.DebugBegan();

      string startDateTime = string.Empty;
      bool hasError = false;
      int exitCodeProgram = 0;

      this.doEvents();

      // The pre-checks report every problem found. If there is any, a result record without start
      // time or program exit code is appended, the step is marked abnormal, and Execute returns
      // before any process starts, leaving ReturnCode unchanged.
      hasError = hasErrorBeforeExecution();
      if (hasError)
      {
        using (RecentResult recent = new RecentResult())
        {
          ResultUserProgram result = new ResultUserProgram()
            {
              Flow = Parent.Parent.Name,
              InputDataFileName = _input,
              Index = (Position == 0 ? Result.IndexType.First : Result.IndexType.Middle),
              Name = this.Name,
              ProgramPath = this._programPath,
              ProgramArguments = ResultExecution.GetProgramArguments(this.ProgramArguments),
              IndexOfInput = this.IndexOfInput,
              IndexOfOutput = this.IndexOfOutput,
              ExitCode = this.ReturnCode,
              OutputDataFileName = _output
            };
            ResultUserProgramFault resultFault = new ResultUserProgramFault()
            {
              SuccessCodePattern = FaultAction.SuccessCodePattern,
              ProgramPath = FaultAction.ProgramPath,
              ProgramArguments = ResultExecution.GetProgramArguments(FaultAction.ProgramArguments),
              ProgramExitCode = FaultAction.ProgramExitCode
            };
            recent.ResultAppendUserProgram(result, resultFault);
        }
        this.EndedNormally = false;
        return;
    }

      // buildArguments also fills _input and _output, so it must run before the progress message,
      // real-time information and result record that read them.
      StaticData.GetProcessStartInfo(_programPath, this.buildArguments());

      try
      {
        StaticData.PutProgress(
          ProgressMessageIds.StartedUserProgram, Parent.Parent.Name, this.Name, this.ProgramPath, _input, _output);
        startDateTime = Common.FormatDateTime(Common.StatementsType.Sql, StaticData.Log.OperationDatetime);

        StaticData.GetRealTimeInformation().Preset(Parent.Parent, this, this._programPath);
        StaticData.GetRealTimeInformation().SetStarted(_input, _output);
        StaticData.GetRealTimeInformation().Write();
        StaticData.ExecuteProcess();
        // The wait loop ends only when the process exits or an abort is requested. Each pass
        // processes events and waits up to WATCH_INTERVAL milliseconds, and the Responding check
        // continues the loop either way.
        while (true)
        {                               
          this.doEvents();
          if (StaticData.RequestedAbort)
          {
            break;
          }
          StaticData.GetProcess().WaitForExit(WATCH_INTERVAL);
          if (StaticData.GetProcess().HasExited)
          {
            break;
          }
          if (StaticData.GetProcess().Responding)
          {
            continue;
          }
        }
        // After an abort the process may still be running, so the exit code stays 0; ReturnCode
        // becomes Cancelled in that case anyway.
        if (StaticData.GetProcess().HasExited)
        {
          exitCodeProgram = StaticData.GetProcess().ExitCode;
        }
        if (StaticData.RequestedAbort)
        {
          this.ReturnCode = (int)ApplicationFlowReturnCodes.Cancelled;
        }
        else
        {
          // The program's exit code becomes the step's return code as is. An exit code of 3 gives
          // ReturnCode 3, which hasErrorAfterExecution then checks against FaultAction.
          this.ReturnCode = exitCodeProgram;
        }
        this.doEvents();

        // After an abort nothing more happens here: no fault action, no real-time end and no ended
        // progress message.
        if (!StaticData.RequestedAbort)
        {
          // A return code outside FaultAction's accepted scope runs the fault program whenever its
          // path is set. This path does not check FaultAction.IsActive, unlike the exception path
          // below.
          if (hasErrorAfterExecution())
          {
            if (!FaultAction.ProgramPath.Equals(string.Empty))
            {
              this.FaultAction.Execute((ApplicationUnit)this);
            }
            this.EndedNormally = false;
          }

          StaticData.GetRealTimeInformation().SetEnded(_input, _output, this.ReturnCode);
          StaticData.GetRealTimeInformation().Write();
          StaticData.PutProgress(
            ProgressMessageIds.EndedUserProgram,
            Parent.Parent.Name, this.Name, this.ProgramPath, _input, _output, this.ReturnCode.ToString());
        }
      }
      catch (ApplicationFlowException exApp)
      {
        // ApplicationFlowException is passed up unchanged, skipping EndProcess and the result
        // record.
        throw exApp;
      }
      catch (Exception exUnexpected)
      {
        // Any other error is logged and put as error 20201851, and the fault program runs only
        // when FaultAction is active and has a path. The step is then marked abnormal and the
        // real-time information is closed with the current ReturnCode. That code may still hold an
        // earlier value if the failure came before the exit code was read.
        Logging.DebugException(exUnexpected);
        StaticData.PutError("20201851",
          Parent.Parent.Name, this.Name, this.ProgramPath, _input, _output, exUnexpected.Message);

        if (FaultAction.IsActive)
        {
          if (!FaultAction.ProgramPath.Equals(string.Empty))
          {
            this.FaultAction.Execute((ApplicationUnit)this);
          }
        }
        this.EndedNormally = false;

        StaticData.GetRealTimeInformation().SetEnded(_input, _output, this.ReturnCode);
        StaticData.GetRealTimeInformation().Write();
        StaticData.PutProgress(
          ProgressMessageIds.EndedUserProgram,
          Parent.Parent.Name, this.Name, this.ProgramPath, _input, _output, this.ReturnCode.ToString());
      }

      this.doEvents();
      // Runs after both the normal path and the handled-error path, including after an abort.
      StaticData.EndProcess();

      // hasError is always false here, because the failed pre-check path returns early. This
      // record also carries the program's own exit code and the fault action's start and end
      // times.
      if (!hasError)
      {
      using (RecentResult recent = new RecentResult())
      {
        ResultUserProgram result = new ResultUserProgram()
          {
            Flow = Parent.Parent.Name,
            StartDateTime = startDateTime,
            InputDataFileName = _input,
            Index = (Position == 0 ? Result.IndexType.First : Result.IndexType.Middle),
            Name = this.Name,
            ProgramPath = this._programPath,
            ProgramArguments = ResultExecution.GetProgramArguments(this.ProgramArguments),
            ProgramExitCode = exitCodeProgram,
            IndexOfInput = this.IndexOfInput,
            IndexOfOutput = this.IndexOfOutput,
            ExitCode = this.ReturnCode,
            OutputDataFileName = _output
          };
          ResultUserProgramFault resultFault = new ResultUserProgramFault()
          {
            StartDateTime = FaultAction.StartDateTime,
            EndDateTime = FaultAction.EndDateTime,
            SuccessCodePattern = FaultAction.SuccessCodePattern,
            ProgramPath = FaultAction.ProgramPath,
            ProgramArguments = ResultExecution.GetProgramArguments(FaultAction.ProgramArguments),
            ProgramExitCode = FaultAction.ProgramExitCode
          };
          recent.ResultAppendUserProgram(result, resultFault);
        }
      }

      Logging.DebugFinishing();
    }

    /// <summary>
    /// Rebuilds the editable argument table. Any previous table is disposed, the schema is loaded
    /// from the ArgumentsTableXsdPath resource, and null is returned if that fails. Each stored
    /// argument becomes a row with its 0-based Order, and empty rows then pad the table to
    /// ARGUMENT_MAX_SIZE. For example, two arguments give rows 0 and 1 filled and rows 2 to 49
    /// empty.
    /// </summary>
    public DataTable GetProgramArgumentsTable(string name)
    {
      Logging.DebugBegan();

      if (_programArgumentsTable != null)
      {
        _programArgumentsTable.Clear();
        _programArgumentsTable.Dispose();
        _programArgumentsTable = null;
      }

      _programArgumentsTable = new DataTable();
      try
      {
        using (Stream resourceStream = Utility.GetResourceStream("ArgumentsTableXsdPath"))
        {
          _programArgumentsTable.ReadXmlSchema(resourceStream);
        }
      }
      catch (Exception exUnexpected)
      {
        Logging.DebugException(exUnexpected);
        _programArgumentsTable.Dispose();
        _programArgumentsTable = null;
        return _programArgumentsTable;
      }
      _programArgumentsTable.Rows.Clear();

      int countOfArguments = 0; // 現在の引数の数
      DataRow row = null;
      // A null argument array yields no filled rows. If there are more than ARGUMENT_MAX_SIZE
      // arguments, all of them still get rows and no padding is added.
      for (int i = 0; _programArguments != null && i < _programArguments.Length; i++)
      {
        row = _programArgumentsTable.NewRow();
        row["Order"] = i;
        row["IsInput"] = false;
        row["IsOutput"] = false;
        row["Argument"] = _programArguments[i];
        _programArgumentsTable.Rows.Add(row);
        countOfArguments++;
      }
      for (int i = countOfArguments; i < ARGUMENT_MAX_SIZE; i++)
      {
        row = _programArgumentsTable.NewRow();
        row["Order"] = i;
        row["IsInput"] = false;
        row["IsOutput"] = false;
        row["Argument"] = string.Empty;
        _programArgumentsTable.Rows.Add(row);
      }
      _programArgumentsTable.TableName = name;

      // The 1-based index marks row index minus one, so IndexOfInput 2 flags row 1. An index of 0
      // or beyond the row count flags nothing.
      if (1 <= _indexOfInput && _indexOfInput <= _programArgumentsTable.Rows.Count)
      {
        _programArgumentsTable.Rows[_indexOfInput - 1]["IsInput"] = true;
      }
      if (1 <= _indexOfOutput && _indexOfOutput <= _programArgumentsTable.Rows.Count)
      {
        _programArgumentsTable.Rows[_indexOfOutput - 1]["IsOutput"] = true;
      }

      return _programArgumentsTable;
    }

    /// <summary>
    /// Writes the table back in row order, not by the Order column. Every row becomes an argument,
    /// empty ones as "", so a 50-row table yields 50 arguments. Both indices are reset, then set to
    /// the 1-based position of the last non-empty row flagged IsInput or IsOutput; flags on empty
    /// rows are dropped. For example, rows "a", "", "b" with "b" flagged output give arguments a,
    /// "", b and IndexOfOutput 3. A null table leaves everything unchanged.
    /// </summary>
    public void SetProgramArgumentsTable()
    {
      Logging.DebugBegan();

      if (_programArgumentsTable == null)
      {
        return;
      }
      string[] arguments = new string[ARGUMENT_MAX_SIZE];

      string tmpString = string.Empty;
      int countOfArguments = 0;

      _indexOfInput = 0;
      _indexOfOutput = 0;
      foreach (DataRow row in _programArgumentsTable.Rows)
      {
        tmpString = row["Argument"].ToString();
        if (string.IsNullOrEmpty(tmpString))
        {
          arguments[countOfArguments] = "";
        }
        else
        {
          arguments[countOfArguments] = tmpString;
          if ((bool)row["IsInput"])
          {
            if (_indexOfInput != countOfArguments)
            {
              this.IsDirty = true;
            }
            _indexOfInput = countOfArguments + 1;
          }
          if ((bool)row["IsOutput"])
          {
            if (_indexOfOutput != countOfArguments)
            {
              this.IsDirty = true;
            }
            _indexOfOutput = countOfArguments + 1;
          }
        }
        countOfArguments++;
      }

      // A different length forces a new array and marks the object dirty.
      if (_programArguments == null || _programArguments.Length != countOfArguments)
      {
        _programArguments = new string[countOfArguments];
        this.IsDirty = true;
      }
      for (int i = 0; i < countOfArguments; i++)
      {
        // A null element is treated as empty before the comparison, so an empty table argument
        // matches it without marking the object dirty.
        if (string.IsNullOrEmpty(_programArguments[i]))
        {
          _programArguments[i] = string.Empty;
        }
        if (_programArguments[i] != arguments[i])
        {
          _programArguments[i] = arguments[i];
          this.IsDirty = true;
        }
      }
    }

    /// <summary>
    /// Compacting variant: only rows with a non-empty Argument are kept, sorted by Order, and the
    /// indices count positions among the kept rows.
    /// </summary>
    public void SetProgramArgumentsTable_old()
    {
      Logging.DebugBegan();

      if (_programArgumentsTable == null)
      {
        return;
      }
      string[] arguments = new string[ARGUMENT_MAX_SIZE];

      string tmpString = string.Empty;
      int countOfArguments = 0;
      foreach (DataRow row in _programArgumentsTable.Select("Argument is not null and len(Argument) > 0", "Order"))
      {
        tmpString = row["Argument"] as string;
        if (tmpString != null)
        {
          arguments[countOfArguments++] = tmpString;
        }
      }

      if (_programArguments == null)
      {
        _programArguments = new string[0];
      }
      // When the count changes, the array is replaced and the method returns before the index pass
      // runs.
      if (countOfArguments != _programArguments.Length)
      {
        this.IsDirty = true;

        _programArguments = new string[countOfArguments];
        for (int i = 0; i < countOfArguments; i++)
        {
          _programArguments[i] = arguments[i];
        }

        return;
      }

      for (int i = 0; i < countOfArguments; i++)
      {
        if (!_programArguments[i].Equals(arguments[i]))
        {
          this.IsDirty = true;
          _programArguments[i] = arguments[i];
        }
      }

      tmpString = string.Empty;
      countOfArguments = 0;
      foreach (DataRow row in _programArgumentsTable.Select("Argument is not null and len(Argument) > 0", "Order"))
      {
        tmpString = row["Argument"] as string;
        if (tmpString != null)
        {
          countOfArguments++;
          if ((bool)row["IsInput"])
          {
            if (_indexOfInput != countOfArguments)
            {
              this.IsDirty = true;
            }
            _indexOfInput = countOfArguments;
          }
          if ((bool)row["IsOutput"])
          {
            if (_indexOfOutput != countOfArguments)
            {
              this.IsDirty = true;
            }
            _indexOfOutput = countOfArguments;
          }
        }
      }
    }
    #endregion

    #region - Non-Public members -
    /// <summary>
    /// 引数を文字列に組み立てます。
    /// </summary>
    private string buildArguments()
    {
      Logging.DebugBegan();

      StringBuilder arguments = new StringBuilder();
      // The input name is looked up, and the output name created, only when the matching index is
      // set. An index of 0 leaves _input or _output at its previous value.
      if (0 < this.IndexOfInput)
      {
        _input = DataFiles.GetInputDataFileName();
      }
      if (0 < this.IndexOfOutput)
      {
        _output = DataFiles.CreateOutputDataFileName(Parent.Parent, Position);
      }

      // Each argument is wrapped in double quotes and followed by a space. The input slot takes
      // _input, the output slot takes _output, and other empty arguments are left out. With
      // arguments -a, empty, x, IndexOfInput 2 and _input in.dat, the result is "-a" "in.dat" "x"
      // plus a trailing space. When both indices name one slot the input wins, and an index past
      // the array end substitutes nothing.
      for (int i = 0; i < _programArguments.Length; i++)
      {
        if (i == this.IndexOfInput - 1)
        {
          arguments.Append(
            string.Format("\"{0}\" ", _input));
        }
        else
          if (i == this.IndexOfOutput - 1)
          {
            arguments.Append(
              string.Format("\"{0}\" ", _output));
          }
          else
            if (!_programArguments[i].Equals(string.Empty))
            {
              arguments.Append(
                string.Format("\"{0}\" ", _programArguments[i]));
            }
      }

      return arguments.ToString();
    }

    /// <summary>
    /// Both checks always run, so a missing program and a missing input file are each reported. The
    /// input file is checked only when an input index is set.
    /// </summary>
    private bool hasErrorBeforeExecution()
    {
      Logging.DebugBegan();

      bool hasError = false;

      if (!File.Exists(_programPath))
      {
        StaticData.PutError("20201600",
          Parent.Parent.Name, this.ApplicationType, this.Name, this.ProgramPath);
        hasError = true;
      }

      if (0 < this.IndexOfInput
        && !File.Exists(DataFiles.GetInputDataFileName()))
      {
        StaticData.PutError("20201601",
          Parent.Parent.Name, this.ApplicationType, this.Name, DataFiles.GetInputDataFileName());
        hasError = true;
      }

      return hasError;
    }

    private bool hasErrorAfterExecution()
    {
      Logging.DebugBegan();

      bool hasError = false;

      // Any CheckValue result other than ValueIsWithinScope counts as a failure, including
      // PatternIsEmpty and PatternIsFault, and puts error 20201850.
      if ((int)this.FaultAction.CheckValue(this.ReturnCode) != (int)Results.ValueIsWithinScope)
      {
        StaticData.PutError("20201850",
          Parent.Parent.Name, this.Name, this._programPath, _input, _output, this.ReturnCode.ToString());
        hasError = true;
      }

      return hasError;
    }
    #endregion
  }
}
