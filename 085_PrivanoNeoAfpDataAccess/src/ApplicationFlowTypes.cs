/*
 * Flags that describe a flow run. Each member is a bit of a 64-bit value, so several can be
 * combined with a bitwise OR and tested with a mask, for example Receive | ReceiveSpecified.
 */
using System;

namespace Privano.Neo.Afp.DataAccess
{
    /// <summary>
    /// フロー実行の種類（呼び出し側は 083/084/085/087）。
    /// 送受信の向き・方式を表すビットを組み合わせて使います（Receive | ReceiveSpecified など）。
    /// ReceivingWithMerge は Receiving のビットを含みます（085 ApplicationSequence がこの順に調べます）。
    /// </summary>
    [Flags]
    public enum ApplicationFlowTypes : long
    {
        None = 0,
        Send = 1L << 0,
        Receive = 1L << 1,
        ReceiveSpecified = 1L << 2,
        Resending = 1L << 3,
        BatchFile = 1L << 4,
        MultiThreading = 1L << 5,
        ObjectSend = 1L << 6,
        BinarySend = 1L << 7,
        Sending = 1L << 8,
        Receiving = 1L << 9,
        /// <summary>
        /// ReceivingWithMerge and WebAccessReceiving both include the Receiving bit. A test such as
        /// (type &amp; Receiving) == Receiving is therefore also true for them, so the more
        /// specific value must be tested first to tell them apart.
        /// </summary>
        ReceivingWithMerge = Receiving | (1L << 10),
        WebAccessReceiving = Receiving | (1L << 11),
        Transmitting = 1L << 12,
        NoTransmission = 1L << 13,
        ExecuteWithFlags = 1L << 14,
        Group = 1L << 15,
        Jxc = 1L << 16,
        Zgn = 1L << 17,
        Afp = 1L << 18,
        Any = 1L << 19,
        SendFlow = 1L << 20,
        ReceiveFlow = 1L << 21,
        Archive = 1L << 22,
        ApplicationFlow = 1L << 23,
        Download = 1L << 24,
        Upload = 1L << 25,
        OutputPagedLayout = 1L << 26,
        OutputImage = 1L << 27,
        ComposeLayout = 1L << 28,
        ApplicationFlowType_Transmit = 1L << 29,
        ApplicationFlowType_ReceivedFileInput = 1L << 30,
        /// <summary>
        /// Bit 31 and the bits above it do not fit in a positive int, which is why the enum is
        /// based on long.
        /// </summary>
        ApplicationFlowType_Proofing = 1L << 31,
        ApplicationFlowType_Express = 1L << 32,
        ApplicationFlowType_ES = 1L << 33,
        Unknown = 1L << 34,
        SystemUnknown = 1L << 35
    }
}
