/*
 * Enumerations for flow execution kinds, application kinds, list columns, numeric message ids for
 * outcomes and progress, and the results of checking a value against a pattern.
 */
namespace Privano.Neo.Afp.DataAccess.ClassesV1
{
  #region - ApplicationFlows.xml -
  /// <summary>
  /// Members without explicit values are numbered from 0 in declaration order, so inserting one
  /// shifts every later number.
  /// </summary>
  public enum ApplicationFlowExecutionTypes
  {
    Sending,
    ReceivingAllAndMergingToOne,
    ReceivingAllToOne,
    ReceivingSpecifiedAndMergingToOne,
    ReceivingSpecifiedToOne,
    ReceivingAllToAll,
    NoTransmission,
    // 083 Validation / 087 frmExecution が実行の種類として使う名前
    ApplicationFlowSetting, ApplicationFlow, Download, OutputPagedLayout, Upload, OutputImage, ComposeLayout,
    Directory, BoxSpecified, Send, ReceiveSpecified, Receive, ImportSpecified, Import, Batch, ResendingWithReceive, Normal
  }
  public enum ApplicationTypeValues
  {
    Any,
    Jxc,
    UserProgram
  }
  public enum ApplicationsListColumns
  {
    IsActive,
    ApplicationType,
    ApplicationName,
    Status
  }
  #endregion

  #region Messages of processes
  /// <summary>
  /// Each value is a numeric message id, so casting a member to int yields the id itself.
  /// </summary>
  public enum ExecuteMessageIds
  {
    SuccessOfTransmittingApplicationFlow = 20201000,
    FailureOfTransmittingApplicationFlow = 20201001,
    SuccessOfFlowBox = 20201002, 
    FailureOfFlowBox = 20201003, 
    SuccessOfApplicationFlow = 20201004, 
    FailureOfApplicationFlow = 20201005, 
    SuccessOfInnerApplicationFlow = 20201020, 
    FailureOfInnerApplicationFlow = 20201021, 
    SuccessOfJxc = 20201030,
    FailureOfJxc = 20201031,
    SuccessOfAny = 20201034, 
    FailureOfAny = 20201035, 
    SuccessOfMerge = 20201038,
    FailureOfMerge = 20201039,
    SuccessOfUserProgram = 20201042,
    FailureOfUserProgram = 20201043,
    SuccessOfCompression = 20201044,
    FailureOfCompression = 20201045,
    SuccessOfDecompression = 20201046,
    FailureOfDecompression = 20201047,
    SuccessOfBranchProgram = 20201048,
    CancellationOfApplicationFlow = 20201019
  }

  /// <summary>
  /// Merge reports Merging and Merged, and UserProgram reports StartedUserProgram and
  /// EndedUserProgram, through StaticData.PutProgress.
  /// </summary>
  public enum ProgressMessageIds
  {
    StartedFlowBox = 20201900,
    EndedFlowBox = 20201901,
    StartedFlowWithTransmitting = 20201902,
    EndedFlowWithTransmitting = 20201903,
    StartedFlowWithoutTransmitting = 20201904,
    EndedFlowWithoutTransmitting = 20201905,
    StartedUserProgram = 20201950,
    EndedUserProgram = 20201951,
    Transfering = 20201952,
    Transferred = 20201953,
    Sending = 20201954,
    Sent = 20201955,
    Receiving = 20201956,
    Received = 20201957,
    Compressing = 20201958,
    Compressed = 20201959,
    Decompressing = 20201960,
    Decompressed = 20201961,
    Merging = 20201962,
    Merged = 20201963,
    ProgramExecuting = 20201964,
    ProgramExecuted = 20201965,
    /// <summary>
    /// These aliases share numbers with earlier members, so Enum.ToString on such a value may
    /// return either name.
    /// </summary>
    SendingEnded = Sent,
    BoxBeingMade = StartedFlowBox,
    BoxFinishing = EndedFlowBox,
    ReceivingEnded = Received
  }
  #endregion

  #region - Results functions -
  /// <summary>
  /// Compared by number with FaultAction.CheckValue results. UserProgram treats every result except
  /// ValueIsWithinScope as a failed run.
  /// </summary>
  public enum Results
  {
    ValueIsWithinScope,
    ValueIsWithoutScope,
    ValueIsFault,
    PatternIsEmpty,
    PatternIsFault
  }
  #endregion
}
