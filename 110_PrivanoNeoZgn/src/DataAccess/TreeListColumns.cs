namespace Privano.Neo.Zgn.DataAccess
{
    /// <summary>ツリー用の全銀利用者・ファイル一覧の列（初版に無かったため Settings.createDataTable から書き起こし）。</summary>
    public enum TreeListColumns
    {
        IntStatus, StrProtocol, IntUser, StrUser, IntFile, StrFile, StrNote, StrNoEdit
    }
}
