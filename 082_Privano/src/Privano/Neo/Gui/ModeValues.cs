namespace Privano.Neo.Gui
{
    /// <summary>
    /// 画面表示のモードを区分する列挙型です。
    /// </summary>
    public enum ModeValues
    {
        /// <summary>
        /// 未定
        /// </summary>
        undefine,

        jxc,

        zgn
    }
}
