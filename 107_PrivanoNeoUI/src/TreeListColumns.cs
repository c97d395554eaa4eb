namespace Privano.Neo.UI
{
    /// <summary>
    /// ユーザツリーの表の列名（NeoTreeUser が使う）。
    /// 種別の列は setTreeNode・createTreeDataTable と 082 frmMain が "UserType" / "FileType" の名で読むため、
    /// イメージ番号の列はその名で作ります。
    /// </summary>
    internal static class TreeListColumns
    {
        public const string Id = "Id";
        public const string Protocol = "Protocol";
        public const string UserImageIndex = "UserType";
        public const string User = "User";
        public const string FileImageIndex = "FileType";
        public const string File = "File";
        public const string PackageCheckSum = "PackageCheckSum";
        public const string Comment = "Comment";
    }
}
