namespace Privano.Neo.Gui
{
    /// <summary>
    /// 起動オプションの設定項目を区分する列挙型です。
    /// </summary>
    public enum OptionType
    {
        /// <summary>
        /// 画面表示のモード
        /// </summary>
        Mode,

        /// <summary>
        /// ユーザ
        /// </summary>
        User,
        /// <summary>
        /// These names are written into the client command line through ToString, so renaming a
        /// member changes the option that is passed.
        /// </summary>
        SendOrReceive,
        File,
        EditMode
    }
}
