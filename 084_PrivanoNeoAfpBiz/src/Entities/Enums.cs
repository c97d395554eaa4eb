/*
 * Defines the flow tree inline list columns and the execution status icon indexes, where -1 means
 * no icon.
 */
using System.Windows.Forms;

namespace Privano.Neo.Afp.Biz.Entities
{
    /// <summary>
    /// FlowTreeEntity uses the member names, not their numbers, as DataTable column names.
    /// </summary>
    public enum InlineListColumns : int
    {
        Order = 0,
        Protocol = 1,
        UserType = 2,
        User = 3,
        FileType = 4,
        File = 5,
        Name = 6,
        LaunchingType = 7,
        LauncherName = 8,
        Text = 9,
        Comment = 10,
    }

    public enum StatusIconIndex : int
    {
        Standing = -1,
        Success = 0,
        Failure = 1,
        Running = 2,
        Cancelled = 3,
        // 087 frmExecution がアイコンを消すときの名前（画像なし）
        Blank = Standing,
    }
}
