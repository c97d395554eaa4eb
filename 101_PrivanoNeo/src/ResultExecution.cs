/*
 * Keeps the records of one run in static lists on ResultExecution, one list per step kind, using
 * Result and its subclasses as data-contract records. Callers add records through the Add methods.
 * The Com, AnyTran, UserProgram, Merge, Compress and DeCompress adds give each record a shared
 * running execution number; fault, skip, no-receive and protocol records get none. Records are
 * found again by flow name, index and group ID, or by taking the last one added. Clear resets
 * every field and list to the pre-run state, and the static constructor calls it, so the lists
 * exist before first use.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.Serialization;

namespace Privano.Neo
{
    // 実行結果の記録。
    // フロー実行（085 ClassesV1、087 frmExecution）が集め、085 RecentResult が RecentResult.xml に書きます。
    // ResultCom / ResultComProtocol は JX クライアント（098、099 ResultData）・全銀クライアント（109）が
    // WCF（083 ResultFlows）で NeoAfp に渡す記録でもあります。

    /// <summary>実行結果の記録の基底（手順の種類と位置、キー）。</summary>
    [DataContract]
    public class Result
    {
        /// <summary>手順の種類（RecentResult.xml の Type）。</summary>
        public enum UnitType { Unknown, UserProgram, AnyTran, Compress, DeCompress, Merge, JxcTran, ZgnTran, FtpTran, SftpTran }

        /// <summary>手順の位置（RecentResult.xml の Index）。通信の前（Forward）か後（Backward）か。</summary>
        public enum IndexType
        {
            /// <summary>
            /// Positions 0 to 7 are distinct numbers: the forward steps come before Com = 3 and the
            /// backward steps come after it, with Merge last at 7.
            /// </summary>
            ForwardUserProgram = 0, ForwardAnyTran = 1, Compress = 2, Com = 3, DeCompress = 4,
            BackwardAnyTran = 5, BackwardUserProgram = 6, Merge = 7,
            // 各部が使う名前（同じ位置を指す）
            First = ForwardUserProgram, Middle = BackwardUserProgram,
            FirstApplication = ForwardAnyTran, NotFirstApplication = BackwardAnyTran,
            Any05 = ForwardAnyTran, Any12 = BackwardAnyTran
        }

        /// <summary>JX 通信のプロトコル情報（ResultComProtocol.Items の添字）。</summary>
        public enum JxcItems
        {
            /// <summary>
            /// Members run from FormatType = 0 to ReceiveInformationFileName = 9, so all ten fit in
            /// the twenty slots of ResultComProtocol.Items when cast to int.
            /// </summary>
            FormatType, DocumentType, DataFileName, CompressType, ReceiveCount, IsRetry, IsNoReceiveFile,
            IsMakeZeroByteFile, ZeroByteFileName, ReceiveInformationFileName
        }

        /// <summary>
        /// Flow, Index and GroupID together form the key that every ResultExecution lookup matches
        /// on. Flow is compared with ==, so the match is ordinal and case-sensitive.
        /// </summary>
        [DataMember] public string Flow { get; set; }
        [DataMember] public int GroupID { get; set; }
        [DataMember] public IndexType Index { get; set; }

        public Result()
        {
            // Flow starts as an empty string instead of null, so lookups and GetTransmissionComs
            // can compare it without a null check on the record.
            Flow = string.Empty;
        }
    }

    /// <summary>手順（アプリケーション）の結果。</summary>
    [DataContract]
    public class ResultBaseAppli : Result
    {
        /// <summary>
        /// The numbered Add methods in ResultExecution overwrite this value, so anything the caller
        /// sets before adding is lost.
        /// </summary>
        [DataMember] public int ExecutionNumber { get; set; }
        [DataMember] public UnitType UnitType { get; set; }
        /// <summary>
        /// The start and end times are plain strings, so their format is whatever the caller
        /// writes, and nothing here checks or orders them.
        /// </summary>
        [DataMember] public string StartDateTime { get; set; }
        [DataMember] public string InputDataFileName { get; set; }
        [DataMember] public string Name { get; set; }
        [DataMember] public int ExitCode { get; set; }
        [DataMember] public string OutputDataFileName { get; set; }
        [DataMember] public string EndDateTime { get; set; }
    }

    /// <summary>異常時・受信なし時などに動かすプログラム（分岐）の結果。</summary>
    [DataContract]
    public class ResultBaseBranch : Result
    {
        /// <summary>
        /// Branch records carry no ExecutionNumber, so their Add methods leave them out of the
        /// running step count.
        /// </summary>
        [DataMember] public string StartDateTime { get; set; }
        [DataMember] public string SuccessCodePattern { get; set; }
        [DataMember] public string ProgramPath { get; set; }
        [DataMember] public string ProgramArguments { get; set; }
        [DataMember] public int ProgramExitCode { get; set; }
        [DataMember] public string EndDateTime { get; set; }
    }

    /// <summary>通信の結果。</summary>
    [DataContract]
    public class ResultCom : ResultBaseAppli
    {
        [DataMember] public string Protocol { get; set; }
        [DataMember] public string User { get; set; }
        [DataMember] public string SendOrReceive { get; set; }
        [DataMember] public string File { get; set; }
        /// <summary>
        /// IsTarget below has no DataMember attribute, so the data contract serializer leaves it
        /// out of what is written or sent.
        /// </summary>
        [DataMember] public string DataFileName { get; set; }
        /// <summary>BOX 受信で指定したファイルの結果のとき true（NeoAfp が付けます）。</summary>
        public bool IsTarget { get; set; }

        public ResultCom()
        {
            Protocol = string.Empty;
            // A new communication record defaults to the JX kind, so records for other protocols
            // must set UnitType after construction.
            UnitType = UnitType.JxcTran;
        }
    }

    /// <summary>通信のプロトコル情報（Item1..Item20）。</summary>
    [DataContract]
    public class ResultComProtocol : Result
    {
        /// <summary>
        /// The constructor always allocates twenty slots, and JxcItems gives the meaning of the
        /// first ten. Any slot not filled stays null.
        /// </summary>
        public const int ItemCount = 20;
        [DataMember] public string[] Items { get; set; }

        public ResultComProtocol()
        {
            Items = new string[ItemCount];
        }
    }

    /// <summary>
    /// These subclasses add nothing, or only ChildAnyNumber, beyond their base. They give each step
    /// outcome its own type, matching its own list in ResultExecution.
    /// </summary>
    [DataContract] public class ResultComFault : ResultBaseBranch { }
    [DataContract] public class ResultComNoReceiveFile : ResultBaseBranch { }
    /// <summary>
    /// ChildAnyNumber is the extra key that GetAnyTranFault and GetAnyTranSkip match on, together
    /// with flow, index and group.
    /// </summary>
    [DataContract] public class ResultAnyFault : ResultBaseBranch { [DataMember] public int ChildAnyNumber { get; set; } }
    [DataContract] public class ResultAnySkip : ResultBaseBranch { [DataMember] public int ChildAnyNumber { get; set; } }
    [DataContract] public class ResultUserProgramFault : ResultBaseBranch { }
    [DataContract] public class ResultMerge : ResultBaseAppli { }
    [DataContract] public class ResultCompress : ResultBaseAppli { }
    [DataContract] public class ResultDeCompress : ResultBaseAppli { }

    /// <summary>変換（AnyTran）の結果。</summary>
    [DataContract]
    public class ResultAny : ResultBaseAppli
    {
        /// <summary>
        /// The find helper ignores ChildAnyNumber, and ResultExecution offers no keyed lookup for
        /// ResultAny; only the last record, counts and the highest group are available.
        /// </summary>
        [DataMember] public int ChildAnyNumber { get; set; }
        [DataMember] public string SettingPath { get; set; }
        [DataMember] public string Parameters { get; set; }
        [DataMember] public bool IsProcessContinuedWhenNoDataTransferrd { get; set; }
        [DataMember] public bool IsProcessContinuedWhenAnyDataTransferrd { get; set; }
    }

    /// <summary>ユーザープログラムの結果。</summary>
    [DataContract]
    public class ResultUserProgram : ResultBaseAppli
    {
        [DataMember] public string ProgramPath { get; set; }
        [DataMember] public string ProgramArguments { get; set; }
        [DataMember] public int ProgramExitCode { get; set; }
        [DataMember] public int IndexOfInput { get; set; }
        [DataMember] public int IndexOfOutput { get; set; }
    }

    /// <summary>実行したアプリケーションフロー。</summary>
    public class ResultApplicationFlow
    {
        /// <summary>
        /// GetTransmissionComs compares Name with ResultCom.Flow to decide which communications
        /// belong to a registered flow.
        /// </summary>
        public string Name { get; set; }
        public int ReceiveCount { get; set; }
        /// <summary>
        /// Name starts as an empty string, so a flow added without a name matches any Com whose
        /// Flow is still empty.
        /// </summary>
        public ResultApplicationFlow() { Name = string.Empty; }
    }

    /// <summary>
    /// 1 回の実行の結果を集めます（プロセスに一つ）。手順ごとの一覧は添字でそろえて持ちます
    /// （Com / ComFault / ComNoReceiveFile / ComProtocol、AnyTran / AnyTranFault / AnyTranSkip、UserProgram / UserProgramFault）。
    /// </summary>
    public static class ResultExecution
    {
        /// <summary>
        /// These run-level values are static, so every caller in the process reads and writes the
        /// same single run until Clear is called.
        /// </summary>
        public static string ScheduleDateTime { get; set; }
        public static string StartDateTime { get; set; }
        public static string Type { get; set; }
        public static bool Box { get; set; }
        public static string Name { get; set; }
        public static string InputDataFileName { get; set; }
        public static string RelationID { get; set; }
        public static int ExitCode { get; set; }
        public static int ErrorExecutionNumber { get; set; }
        public static Result.UnitType ErrorApplicationUnitType { get; set; }
        public static string OutputDataFileName { get; set; }
        public static string EndDateTime { get; set; }

        /// <summary>
        /// Only Clear replaces these lists, because the setters are private. Callers can still add
        /// to, remove from or reorder them through the getters, which would upset the numbering and
        /// the index alignment.
        /// </summary>
        public static List<ResultApplicationFlow> ApplicationFlow { get; private set; }
        public static List<ResultCom> Com { get; private set; }
        public static List<ResultComFault> ComFault { get; private set; }
        public static List<ResultComNoReceiveFile> ComNoReceiveFile { get; private set; }
        public static List<ResultComProtocol> ComProtocol { get; private set; }
        public static List<ResultAny> AnyTran { get; private set; }
        public static List<ResultAnyFault> AnyTranFault { get; private set; }
        public static List<ResultAnySkip> AnyTranSkip { get; private set; }
        public static List<ResultUserProgram> UserProgram { get; private set; }
        public static List<ResultUserProgramFault> UserProgramFault { get; private set; }
        public static List<ResultMerge> Merge { get; private set; }
        public static List<ResultCompress> Compress { get; private set; }
        public static List<ResultDeCompress> DeCompress { get; private set; }

        /// <summary>
        /// Calling Clear here means no field or list is null on first access.
        /// </summary>
        static ResultExecution() { Clear(); }

        /// <summary>記録をすべて消して、実行前の状態にします。</summary>
        public static void Clear()
        {
            // The chained assignment sets all eight run-level strings to the empty string in one
            // statement.
            ScheduleDateTime = StartDateTime = Type = Name = InputDataFileName = RelationID = OutputDataFileName = EndDateTime = string.Empty;
            Box = false;
            ExitCode = ErrorExecutionNumber = 0;
            ErrorApplicationUnitType = Result.UnitType.Unknown;
            // Clear creates new lists instead of emptying the old ones, so a list a caller
            // obtained before Clear keeps its old records.
            ApplicationFlow = new List<ResultApplicationFlow>();
            Com = new List<ResultCom>();
            ComFault = new List<ResultComFault>();
            ComNoReceiveFile = new List<ResultComNoReceiveFile>();
            ComProtocol = new List<ResultComProtocol>();
            AnyTran = new List<ResultAny>();
            AnyTranFault = new List<ResultAnyFault>();
            AnyTranSkip = new List<ResultAnySkip>();
            UserProgram = new List<ResultUserProgram>();
            UserProgramFault = new List<ResultUserProgramFault>();
            Merge = new List<ResultMerge>();
            Compress = new List<ResultCompress>();
            DeCompress = new List<ResultDeCompress>();
        }

        public static void AddApplicationFlow(ResultApplicationFlow data) { ApplicationFlow.Add(data); }
        /// <summary>
        /// AddCom numbers the record before adding it. The running count therefore does not yet
        /// include the new record, and the +1 in nextNumber gives it the next free number.
        /// </summary>
        public static void AddCom(ResultCom data) { data.ExecutionNumber = nextNumber(); Com.Add(data); }
        public static void AddComFault(ResultComFault data) { ComFault.Add(data); }
        public static void AddComNoReceiveFile(ResultComNoReceiveFile data) { ComNoReceiveFile.Add(data); }
        /// <summary>
        /// Callers must add one Com, one ComFault, one ComNoReceiveFile and one ComProtocol per
        /// communication, in the same order. GetComFaults and its siblings read the other three
        /// lists at the Com index.
        /// </summary>
        public static void AddComProtocol(ResultComProtocol data) { ComProtocol.Add(data); }
        public static void AddAny(ResultAny data) { data.ExecutionNumber = nextNumber(); AnyTran.Add(data); }
        public static void AddAnyFault(ResultAnyFault data) { AnyTranFault.Add(data); }
        public static void AddAnySkip(ResultAnySkip data) { AnyTranSkip.Add(data); }
        public static void AddUserProgram(ResultUserProgram data) { data.ExecutionNumber = nextNumber(); UserProgram.Add(data); }
        public static void AddUserProgramFault(ResultUserProgramFault data) { UserProgramFault.Add(data); }
        public static void AddMerge(ResultMerge data) { data.ExecutionNumber = nextNumber(); Merge.Add(data); }
        public static void AddCompress(ResultCompress data) { data.ExecutionNumber = nextNumber(); Compress.Add(data); }
        public static void AddDeCompress(ResultDeCompress data) { data.ExecutionNumber = nextNumber(); DeCompress.Add(data); }

        /// <summary>手順を実行した順の番号（1 から）。</summary>
        private static int nextNumber()
        {
            // The number is the sum of the counts of the six numbered lists, plus 1. For example,
            // after two Com records and one AnyTran record, the next numbered record gets 2 + 1 +
            // 1 = 4. The numbers follow the order of addition only while nothing is removed from
            // these lists.
            return Com.Count + AnyTran.Count + UserProgram.Count + Merge.Count + Compress.Count + DeCompress.Count + 1;
        }

        private static T find<T>(IEnumerable<T> list, string flow, Result.IndexType index, int groupID) where T : Result
        {
            // FirstOrDefault returns the earliest match in list order, or null when none matches,
            // so a later record with the same key is never returned.
            return list.FirstOrDefault(x => x.Flow == flow && x.Index == index && x.GroupID == groupID);
        }

        public static ResultCom GetCom(string flow, Result.IndexType index, int groupID) { return find(Com, flow, index, groupID); }
        public static ResultComFault GetComFault(string flow, Result.IndexType index, int groupID) { return find(ComFault, flow, index, groupID); }
        public static ResultComNoReceiveFile GetComNoReceiveFile(string flow, Result.IndexType index, int groupID) { return find(ComNoReceiveFile, flow, index, groupID); }
        public static ResultComProtocol GetComProtocol(string flow, Result.IndexType index, int groupID) { return find(ComProtocol, flow, index, groupID); }
        public static ResultUserProgram GetUserProgram(string flow, Result.IndexType index, int groupID) { return find(UserProgram, flow, index, groupID); }
        public static ResultUserProgramFault GetUserProgramFault(string flow, Result.IndexType index, int groupID) { return find(UserProgramFault, flow, index, groupID); }
        public static ResultCompress GetCompress(string flow, Result.IndexType index, int groupID) { return find(Compress, flow, index, groupID); }
        public static ResultDeCompress GetDeCompress(string flow, Result.IndexType index, int groupID) { return find(DeCompress, flow, index, groupID); }
        public static ResultAnyFault GetAnyTranFault(string flow, Result.IndexType index, int groupID, int childAnyNumber)
        {
            // This works like find, with ChildAnyNumber as a fourth key, so several AnyTran
            // children at the same flow, index and group can each have their own fault record.
            return AnyTranFault.FirstOrDefault(x => x.Flow == flow && x.Index == index && x.GroupID == groupID && x.ChildAnyNumber == childAnyNumber);
        }
        public static ResultAnySkip GetAnyTranSkip(string flow, Result.IndexType index, int groupID, int childAnyNumber)
        {
            return AnyTranSkip.FirstOrDefault(x => x.Flow == flow && x.Index == index && x.GroupID == groupID && x.ChildAnyNumber == childAnyNumber);
        }

        /// <summary>最後に加えた記録（無いときは null）。</summary>
        public static ResultUserProgram GetUserProgram() { return UserProgram.LastOrDefault(); }
        /// <summary>
        /// Like GetUserProgram(), these return the most recently added record, whatever its flow or
        /// group, or null on an empty list.
        /// </summary>
        public static ResultAny GetAnyTran() { return AnyTran.LastOrDefault(); }
        public static ResultMerge GetMerge() { return Merge.LastOrDefault(); }

        /// <summary>
        /// The counts match on flow and index only, so records from every group at that position
        /// are counted together.
        /// </summary>
        public static int GetDeCompressCount(string flow, Result.IndexType index) { return DeCompress.Count(x => x.Flow == flow && x.Index == index); }
        public static int GetAnyTranCount(string flow, Result.IndexType index) { return AnyTran.Count(x => x.Flow == flow && x.Index == index); }
        public static int GetUserProgramCount(string flow, Result.IndexType index) { return UserProgram.Count(x => x.Flow == flow && x.Index == index); }
        /// <summary>
        /// The highest group at a flow and position, from which a caller can work out the next
        /// group to use.
        /// </summary>
        public static int GetDeCompressMaxGroupID(string flow, Result.IndexType index) { return maxGroup(DeCompress, flow, index); }
        public static int GetAnyTranMaxGroupID(string flow, Result.IndexType index) { return maxGroup(AnyTran, flow, index); }
        public static int GetUserProgramMaxGroupID(string flow, Result.IndexType index) { return maxGroup(UserProgram, flow, index); }

        private static int maxGroup<T>(IEnumerable<T> list, string flow, Result.IndexType index) where T : Result
        {
            List<int> groups = list.Where(x => x.Flow == flow && x.Index == index).Select(x => x.GroupID).ToList();
            // This returns 0 when nothing matches, the same result as when the highest group is 0.
            // For groups 1 and 3 it returns 3.
            return groups.Count == 0 ? 0 : groups.Max();
        }

        /// <summary>マージがあるとき true。</summary>
        public static bool HasMergeAppli() { return Merge.Count > 0; }

        /// <summary>フローに属さない通信（BOX の送受信など、登録したフローの名前を持たないもの）。</summary>
        public static List<ResultCom> GetTransmissionComs()
        {
            // The result keeps each Com whose Flow equals no registered flow name. With no flows
            // registered, every Com is returned, in the order of the Com list.
            return Com.Where(c => !ApplicationFlow.Any(f => f.Name == c.Flow)).ToList();
        }

        /// <summary>通信の一覧と添字でそろえた異常時・受信なし時・プロトコル情報の記録。</summary>
        public static List<ResultComFault> GetComFaults(List<ResultCom> coms) { return coms.Select(c => ComFault[Com.IndexOf(c)]).ToList(); }
        /// <summary>
        /// Each record is located with Com.IndexOf, so it must be an element of Com, and the
        /// aligned list must have an entry at that index. Otherwise IndexOf gives -1, or the index
        /// falls past the end, and the indexer throws ArgumentOutOfRangeException.
        /// </summary>
        public static List<ResultComNoReceiveFile> GetComNoReceiveFiles(List<ResultCom> coms) { return coms.Select(c => ComNoReceiveFile[Com.IndexOf(c)]).ToList(); }
        public static List<ResultComProtocol> GetComProtocols(List<ResultCom> coms) { return coms.Select(c => ComProtocol[Com.IndexOf(c)]).ToList(); }

        /// <summary>プログラムの引数を記録用に 1 行にします（空白を含むものは "" で囲みます）。</summary>
        public static string GetProgramArguments(string[] arguments)
        {
            // A null array gives an empty string, not an exception.
            if (arguments == null) return string.Empty;
            // Null elements are dropped, and only a plain space triggers quoting. For example, a,
            // b c and null give: a "b c".
            return string.Join(" ", arguments.Where(a => a != null).Select(a => a.IndexOf(' ') >= 0 ? "\"" + a + "\"" : a));
        }
    }
}
