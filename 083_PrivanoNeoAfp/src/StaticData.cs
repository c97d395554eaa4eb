using Privano.Neo.Afp.DataAccess;
using Privano.Neo.Afp.DataAccess.ClassesV1;
using static Privano.Neo.Common;

namespace Privano.Neo.Afp
{
    /// <summary>除外制御の状態を示す列挙型</summary>
    public enum ExclusionStates
    {
        /// <summary>別のインスタンスが実行されているので、プロセスを終了する。</summary>
        OtherRunning = 0,
        /// <summary>別のインスタンスが実行されているので、除外制御のパラメタに従って待機する。</summary>
        Waiting = 1,
        /// <summary>別のインスタンスが実行されているが、実行してもかまわないので、処理を継続する。</summary>
        Runnable = 2,
        /// <summary>除外制御に異常があるので処理を終了する</summary>
        Panic = 3,
    }

    /// <summary>除外制御値を示す列挙型</summary>
    public enum ExclusiveControlValues
    {
        /// <summary>待つ</summary>
        Wait = 0,
        /// <summary>待たない</summary>
        NotWait = 1,
    }

    /// <summary>Indexフォルダの通信条件ファイルを更新する場合の値を示す列挙型</summary>
    public enum IsGetOutputErrorValues
    {

        /// <summary>更新する</summary>
        On = 0,

        /// <summary>更新しない</summary>
        Off = 1,
    }

    /// <summary>履歴ディレクトリに出力するか示す列挙型</summary>
    public enum IsOutputHistryValues
    {
        /// <summary>履歴ディレクトリに出力する</summary>
        On = 0,
        /// <summary>履歴ディレクトリに出力しない</summary>
        Off = 1,
    }

    /// <summary>未処理ファイルを退避するか示す列挙型</summary>
    public enum IsStockUntreatedFile
    {
        /// <summary>On：未処理ファイルを退避する</summary>
        On = 0,

        /// <summary>Off：未処理ファイルを退避しない</summary>
        Off = 1,
    }

    /// <summary>Modeを示す列挙型</summary>
    public enum ModeValues
    {
        /// <summary>起動する</summary>
        Start = 0,
        /// <summary>強制する</summary>
        Force = 1,
        /// <summary>経過する</summary>
        State = 2,
    }


    /// <summary>オン／オフの値を示す列挙型</summary>
    public enum OnOffValues
    {
        /// <summary>オン</summary>
        On = 0,
        /// <summary>オフ</summary>
        Off = 1,
    }


    /// <summary>プロトコルを示す列挙型</summary>
    public enum ProtocolValues
    {
        /// <summary>JXC</summary>
        JXC = 0,
        /// <summary>ZGN</summary>
        ZGN = 1,
    }

    /// <summary>受信種別を示す列挙型</summary>
    public enum ReceiveTypeValues
    {
        /// <summary>All : 全ファイル受信</summary>
        All = 0,
        /// <summary>Specified : ファイル指定受信</summary>
        Specified = 1,
        /// <summary>Start : 配送開始通知取得</summary>
        Start = 2,
        /// <summary>Restart : 再配送通知取得</summary>
        Restart = 3,
    }

    /// <summary>検証結果を示す列挙型</summary>
    public enum Results
    {
        /// <summary>内容定型性に合格した</summary>
        Ok = 0x00,
        /// <summary>ヘルプを表示する</summary>
        Help = 0x01,
        /// <summary>パラメタ検証不正</summary>
        Param = 0x02,
        /// <summary>排他制御パラメタによる起動抑止</summary>
        Option = 0x04,
        /// <summary>二重起動禁止</summary>
        DuplexOption = 0x08,
        /// <summary>初期化</summary>
        NoSetting = 0x10,
        /// <summary>スキーマ検証不正</summary>
        Schema = 0x20,
        /// <summary>業務検証不正</summary>
        Validation = 0x40
    }

    /// <summary>送受信区分を示す列挙型</summary>
    public enum SendOrReceiveValues
    {
        /// <summary>Send : 送信</summary>
        Send = 0,
        /// <summary>Receive : 受信</summary>
        Receive = 1,
    }

    /// <summary>開始種別を示す列挙型</summary>
    public enum StarterValues
    {
        /// <summary>Command : コマンド</summary>
        Command = 0,
        /// <summary>Cmd : ジョブ管理</summary>
        Cmd = 1,
        /// <summary>Gui :　画面</summary>
        Gui = 2,
        /// <summary>GuiR : 画面受信</summary>
        GuiR = 3
    }
}
