namespace Privano.Common
{
    /// <summary>
    /// License.GetLicenseInformation の戻り値（初版に無かったため呼び出し側から書き起こし）。
    /// 0/1 は稼働可、2/3 は期限切れ、5 は機能なし、6 は例外、それ以外は改ざん扱い（082 Parameters）。
    /// </summary>
    public enum LicenseCode
    {
        Success = 0,
        WarningNormal = 1,
        Over = 2,
        NomalError = 3,
        MissMatch = 4,
        LicenseError = 5,
        InvalidLicenseKeyForPrivanoSrv = 7
    }
}
