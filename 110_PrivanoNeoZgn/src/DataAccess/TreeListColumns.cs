namespace Privano.Neo.Zgn.DataAccess
{
    /// <summary>
    /// ツリー用の全銀利用者・ファイル一覧の列（Settings.createDataTable が使う）。
    /// この表は 107 NeoTreeUser が JX の表に併合し、107 と 082 frmMain が列を User / File / FileType / UserType / Protocol /
    /// Comment の名で読むため、列はその名で作ります。
    /// </summary>
    public static class TreeListColumns
    {
        public const string IntStatus = "IntStatus";
        public const string StrProtocol = "Protocol";
        public const string IntUser = "UserType";
        public const string StrUser = "User";
        public const string IntFile = "FileType";
        public const string StrFile = "File";
        public const string StrNote = "Comment";
        public const string StrNoEdit = "StrNoEdit";
    }
}
