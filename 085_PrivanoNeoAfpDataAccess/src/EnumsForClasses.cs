/*
 * Shared enumerations for flow return codes, failure causes, exception kinds, transmission
 * direction and table names, plus a delegate that takes any number of values.
 */
namespace Privano.Neo.Afp.DataAccess
{

  #region Return codes of ApplicationFlow
  /// <summary>
  /// Steps store these in ReturnCode. Merge uses AbnormalAfterTransmission and Cancelled;
  /// UserProgram uses Cancelled but otherwise stores the program's raw exit code.
  /// </summary>
  public enum ApplicationFlowReturnCodes
  {
    EndedNormally = 0,
    AbnormalAfterTransmission = 1,
    AbnormalTransmissiion = 2,
    IllegalCommandLineArguments = 3,
    MultipleExecution = 4,
    AbnormalBeforeTransmission = 5,
    Cancelled = 6,
    NoFile = 7,
    NoLicense = 8
  }
  #endregion

  #region
  public enum Causes
  {
    FileSystem,
    Memory,
    Unknown,
    // 083 Exclusive（多重起動の制御）が使う原因
    LicenseGeneral,
    None
  }
  #endregion

  #region Exception types
  public enum ExceptionTypes
  {
    DataFiles,
    Exclusion, 
    Execute, 
    Logging, 
    RealTimeInformation, 
    ReceiveInformation,
    Unknown,
    // 083 Exclusive の内部の誤り、087 frmExecution が通信の失敗を分けて示す種類
    Inner,
    ConnectionError,
    DirectoryNotExist,
    NoRecordError,
    TimeoutError
  }
  #endregion

  #region Methods of delegate

  public enum SendOrReceive
  {
    Send,
    Receive,
    NoTransmission
  }
  public enum TableNames
  {
    ApplicationFlowsList
  }

  /// <summary>
  /// The params array lets callers pass any number of message values, or none.
  /// </summary>
  public delegate void GetInvalidMessage(params object[] data);

  #endregion
}
