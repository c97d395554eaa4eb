/*
 * Defines the edit modes New, Edit and Copy; undefine comes first, so it is the default value.
 */
namespace Privano.Neo.Gui
{
    /// <summary>
    /// 編集モードを区分する列挙型です。
    /// </summary>
    public enum EditModeType
    {
        undefine,

        New,
        Edit,
        Copy
    }
}
