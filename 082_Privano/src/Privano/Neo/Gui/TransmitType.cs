namespace Privano.Neo.Gui
{
    /// <summary>
    /// 伝送区分を区分する列挙型です。
    /// </summary>
    public enum TransmitType
    {
        /// <summary>
        /// undefine is first, so it is the default (zero) value.
        /// </summary>
        undefine,

        /// <summary>
        /// 送信
        /// </summary>
        Send,

        /// <summary>
        /// 受信
        /// </summary>
        Receive,

        BoxReceive
    }
}
