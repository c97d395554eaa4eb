/*
 * Enumerations of numeric codes. Where a member has an explicit value, the members after it count
 * up from there, so ExceptionId.IO is 212 and ProgressId.Abend is 13. Aliases such as None,
 * SendEnd and ReceiveEnd share the values of APC, Sent and Recept.
 */
namespace Privano.Neo.Zgn.Client {
	public enum PrivanoWsErrorType {
		APC,
		None = APC,
		COM,
		RAS,
	}
	public enum DisconnectValues {
		On,
		Off,
	}
	public enum ExceptionId {
		Other = 211,
		IO,
		UnauthorizedAccess,
		OutOfMemory,
		DllNotFound,
	}
	public enum ExclusiveControlValues {
		Wait,
		NotWait,
		Undefine,
	}
	public enum ExclusiveId {
		Warn = 206,
		Error,
	}
	public enum ExecId {
		Sent = 1,
		Recept,
		NoReceptButNormally,
		NoRecept,
		Failure,
		Cancel,
		SendEnd = Sent,
		ReceiveEnd = Recept,
	}
	public enum LicenseId {
		License = 200,
		Expiration,
	}
	public enum ProgressId {
		Start = 11,
		End,
		Abend,
	}
	public enum ReturnCodeValues {
		Normal = 0,
		After,
		Transmit,
		Parameter,
		Exclusion,
		Before,
		Cancel,
		NoRecept,
		License,
	}
	public enum RunningId {
		DataIsNotFound = 301,
		ClientApplication = 701,
		Communication = 703,
		RemoteAccessService,
	}
	public enum SendOrReceiveValues {
		Send,
		Receive,
		ReReceive,
		Undefine,
	}
	public enum StarterValues {
		Cmd,
		Gui,
		Afp,
		Undefine,
	}
}
