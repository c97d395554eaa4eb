/*
 * Lists the outcomes of an absolute file name check; OK and Ok share 0, and each failure kind
 * takes the next value.
 */
namespace Privano.Neo
{
    /// <summary>
    /// Common.CheckAbsoluteFileName の答え（084 / 085 が使う）。
    /// </summary>
    public enum FileCheckedResults
    {
        OK = 0,
        Ok = 0,
        Empty,
        InvalidCharExist,
        NotAbsolutePath,
        DriveNotExist,
        NotFound
    }
}
