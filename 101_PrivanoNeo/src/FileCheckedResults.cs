namespace Privano.Neo
{
    /// <summary>
    /// Common.CheckAbsoluteFileName の答え（初版に無かったため 084 / 085 の使い方から書き起こし）。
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
