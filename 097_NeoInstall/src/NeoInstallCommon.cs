/*
 * Identifies the running Windows release in two independent ways. GetPlatform fills an
 * OSVERSIONINFOEX through the ANSI GetVersionEx import and logs every field through
 * NeoInstallMain.debug. It then builds a display name from the platform id, the major/minor
 * version, the suite mask and the product type, and on NT 6.0/6.1 workstations from the edition
 * code returned by GetProductInfo. GetOSType instead reads Environment.OSVersion and reduces it to
 * one of three codes: client, server or unsupported. The two methods share only the constants, and
 * neither needs the other to be called first.
 */
using System;
using System.Runtime.InteropServices;

namespace NeoInstall
{
    /// <summary>
    /// Static members only; nothing is kept between calls, so each call queries the OS again.
    /// </summary>
    internal class NeoInstallCommon
    {
        /// <summary>
        /// Managed mirror of the native version record. Field order and sizes must match the native
        /// layout because GetVersionEx writes into it by reference; szCSDVersion is marshalled as a
        /// fixed 128-character inline buffer.
        /// </summary>
        public struct OSVERSIONINFOEX
        {
            /// <summary>
            /// Must be set before the call; GetPlatform sets it to OSVERSIONINFOEX_SIZE first and
            /// to OSVERSIONINFO_SIZE on retry.
            /// </summary>
            public Int32 dwOSVersionInfoSize;
            public Int32 dwMajorVersion;
            public Int32 dwMinorVersion;
            public Int32 dwBuildNumber;
            public Int32 dwPlatformId;
            [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 128)]
            public string szCSDVersion;
            public Int16 wServicePackMajor;
            public Int16 wServicePackMinor;
            /// <summary>
            /// Bit flags tested against the VER_SUITE_* masks to pick the edition suffix for
            /// Windows 2000 and Server 2003.
            /// </summary>
            public Int16 wSuiteMask;
            /// <summary>
            /// Compared with VER_NT_WORKSTATION (1) in GetPlatform: equal means a client release,
            /// and any other value is named as a server release.
            /// </summary>
            public Byte wProductType;
            public Byte wReserved;
        }

        /// <summary>
        /// Return codes of GetOSType, which callers receive as plain ints.
        /// </summary>
        private const int OS_CLIENT = 0;
        private const int OS_SERVER = 1;
        private const int OS_UNSUPPORTED = -1;

        /// <summary>
        /// Byte counts written to dwOSVersionInfoSize. Five Int32 fields (20 bytes) plus 128 ANSI
        /// characters give 148; adding three Int16 and two Byte fields gives 156.
        /// </summary>
        public const Int16 OSVERSIONINFOEX_SIZE = 156;
        public const Int16 OSVERSIONINFO_SIZE = 148;

        public const Byte VER_PLATFORM_WIN32s = 0;
        public const Byte VER_PLATFORM_WIN32_WINDOWS = 1;
        public const Byte VER_PLATFORM_WIN32_NT = 2;

        /// <summary>
        /// Masks for wSuiteMask; a test passes only when every bit of the mask is set.
        /// </summary>
        public const Int16 VER_SUITE_PERSONAL = 0x00000200;
        public const Int16 VER_SUITE_DATACENTER = 0x00000080;
        public const Int16 VER_SUITE_ENTERPRISE = 0x00000002;
        public const Int16 VER_SUITE_BLADE = 0x00000400;

        /// <summary>
        /// Edition codes matched against GetProductInfo output for Vista and Windows 7; any code
        /// without a case in those switches, such as PRODUCT_CORE or PRODUCT_PROFESSIONAL, lands in
        /// the default branch.
        /// </summary>
        public const UInt32 PRODUCT_BUSINESS = 0x00000006;
        public const UInt32 PRODUCT_ENTERPRISE = 0x00000004;
        public const UInt32 PRODUCT_HOME_BASIC = 0x00000002;
        public const UInt32 PRODUCT_HOME_PREMIUM = 0x00000003;
        public const UInt32 PRODUCT_ULTIMATE = 0x00000001;
        public const UInt32 PRODUCT_UNDEFINED = 0x00000000;
        public const UInt32 PRODUCT_CORE = 0x00000065;
        public const UInt32 PRODUCT_PROFESSIONAL = 0x00000030;

        public const byte VER_NT_WORKSTATION = 1;

        //WIN API 定義

        // GetVersionEx
        [DllImport("kernel32.dll", EntryPoint = "GetVersionExA")]
        public static extern Int32 GetVersionEx(ref OSVERSIONINFOEX o);

        // GetProductInfo
        [DllImport("Kernel32.dll")]
        public static extern bool GetProductInfo(
           int dwOSMajorVersion,
           int dwOSMinorVersion,
           int dwSpMajorVersion,
           int dwSpMinorVersion,
           out uint pdwReturnedProductType);

        /// <summary>
        /// Returns a readable OS name, with " UNSUPPORTED" appended for the releases flagged below.
        /// A name no branch recognised becomes "Unknown Windows Client" or "Unknown Windows
        /// Server", except on the 9x platform, where it becomes "Unknown Windows UNSUPPORTED".
        /// </summary>
        public static String GetPlatform()
        {
            OSVERSIONINFOEX osInfo = new OSVERSIONINFOEX();
            // The extended size is tried first so that the service pack, suite and product-type
            // fields are filled.
            osInfo.dwOSVersionInfoSize = OSVERSIONINFOEX_SIZE;
            // A zero return means the call failed, and it is retried with the shorter size; the
            // extended fields then keep their zero defaults. The retry's result is not checked, so
            // if it also fails every field stays zero: platform id 0 matches no case and the
            // result is "Unknown Windows Server".
            if (GetVersionEx(ref osInfo) == 0)
            {
                osInfo.dwOSVersionInfoSize = OSVERSIONINFO_SIZE;
                GetVersionEx(ref osInfo);
            }

            // Sentinel that the check at the end compares against; each recognised branch
            // overwrites it.
            String windowsName = "Unknown Windows";
            NeoInstallMain.debug("[NeoInstallCommon]::[GetOSType] osInfo.dwOSVersionInfoSize=" + osInfo.dwOSVersionInfoSize);
            NeoInstallMain.debug("[NeoInstallCommon]::[GetOSType] osInfo.dwMajorVersion=" + osInfo.dwMajorVersion);
            NeoInstallMain.debug("[NeoInstallCommon]::[GetOSType] osInfo.dwMinorVersion=" + osInfo.dwMinorVersion);
            NeoInstallMain.debug("[NeoInstallCommon]::[GetOSType] osInfo.dwBuildNumber=" + osInfo.dwBuildNumber);
            NeoInstallMain.debug("[NeoInstallCommon]::[GetOSType] osInfo.dwPlatformId=" + osInfo.dwPlatformId);
            NeoInstallMain.debug("[NeoInstallCommon]::[GetOSType] osInfo.szCSDVersion=" + osInfo.szCSDVersion);
            NeoInstallMain.debug("[NeoInstallCommon]::[GetOSType] osInfo.wServicePackMajor=" + osInfo.wServicePackMajor);
            NeoInstallMain.debug("[NeoInstallCommon]::[GetOSType] osInfo.wServicePackMinor=" + osInfo.wServicePackMinor);
            NeoInstallMain.debug("[NeoInstallCommon]::[GetOSType] osInfo.wSuiteMask=" + osInfo.wSuiteMask);
            NeoInstallMain.debug("[NeoInstallCommon]::[GetOSType] osInfo.wProductType=" + osInfo.wProductType);
            NeoInstallMain.debug("[NeoInstallCommon]::[GetOSType] osInfo.wReserved=" + osInfo.wReserved);


            // Platform id 1 is the 9x line and 2 is NT; any other id matches no case and keeps the
            // sentinel name.
            switch (osInfo.dwPlatformId)
            {
                case 1: //VER_PLATFORM_WIN32_WINDOWS:
                    if (osInfo.dwMajorVersion == 4)
                    {
                        switch (osInfo.dwMinorVersion)
                        {
                            case 0:
                                windowsName = "Windows 95";
                                break;
                            case 10:
                                // Second Edition is detected when the CSD string, with spaces
                                // removed, equals "A"; for example " A " gives "Windows 98 Second
                                // Edition".
                                if (osInfo.szCSDVersion.Length > 0
                                  && osInfo.szCSDVersion.Replace(" ", "") == "A")
                                {
                                    windowsName = "Windows 98 Second Edition";
                                }
                                else
                                {
                                    windowsName = "Windows 98";
                                }
                                break;
                            case 90:
                                windowsName = "Windows Me";
                                break;
                        }
                    }

                    // Appended to every 9x result, even an unmatched one. Major 4 with minor 5
                    // yields "Unknown Windows UNSUPPORTED", which no longer equals the sentinel at
                    // the end and so gets no Client/Server suffix.
                    windowsName += " UNSUPPORTED";
                    break;

                case 2: //VER_PLATFORM_WIN32_NT:
                    // NT 4.0 is named and flagged unsupported, and the break leaves the platform
                    // switch at once.
                    if (osInfo.dwMajorVersion == 4)
                    {
                        windowsName = "Windows NT 4.0";
                        windowsName += " UNSUPPORTED";
                        break;
                    }

                    if (osInfo.dwMajorVersion == 5)
                    {
                        switch (osInfo.dwMinorVersion)
                        {
                            case 0:
                                windowsName = "Windows 2000";
                                // Datacenter is tested before Enterprise, so a mask holding both
                                // bits, such as 0x0082, reports Datacenter; with neither bit set
                                // the plain Server suffix is used.
                                if ((osInfo.wSuiteMask & VER_SUITE_DATACENTER) == VER_SUITE_DATACENTER)
                                    windowsName += " Datacenter Server";
                                else if ((osInfo.wSuiteMask & VER_SUITE_ENTERPRISE) == VER_SUITE_ENTERPRISE)
                                    windowsName += " Advanced Server";
                                else
                                    windowsName += " Server";

                                windowsName += " UNSUPPORTED";
                                break;
                            case 1:
                                windowsName = "Windows XP";
                                // Home Edition when the personal bit is set, otherwise
                                // Professional; XP names carry no UNSUPPORTED suffix.
                                if ((osInfo.wSuiteMask & VER_SUITE_PERSONAL) == VER_SUITE_PERSONAL)
                                    windowsName += " Home Edition";
                                else
                                    windowsName += " Professional";
                                break;
                            case 2:
                                windowsName = "Windows Server 2003";
                                // Checks run in the order Datacenter, Enterprise, then the blade
                                // bit for Web Edition; a mask with none of these gives Standard
                                // Edition.
                                if ((osInfo.wSuiteMask & VER_SUITE_DATACENTER) == VER_SUITE_DATACENTER)
                                    windowsName += " Datacenter Edition";
                                else if ((osInfo.wSuiteMask & VER_SUITE_ENTERPRISE) == VER_SUITE_ENTERPRISE)
                                    windowsName += " Enterprise Edition";
                                else if ((osInfo.wSuiteMask & VER_SUITE_BLADE) == VER_SUITE_BLADE)
                                    windowsName += " Web Edition";
                                else
                                    windowsName += " Standard Edition";

                                break;
                        }
                    }
                    else if (osInfo.dwMajorVersion == 6)
                    {
                        switch (osInfo.dwMinorVersion)
                        {
                            case 0:
                                // For 6.0 the product type separates Vista (workstation) from
                                // Server 2008. The workstation branch ends with its own break, so
                                // the server assignment below is skipped.
                                if (osInfo.wProductType == NeoInstallCommon.VER_NT_WORKSTATION)
                                {
                                    windowsName = "Windows Vista";
                                    UInt32 pdwReturnedProductType = 0;
                                    // The edition is appended only when GetProductInfo returns
                                    // true; otherwise the name stays "Windows Vista" with no
                                    // edition suffix.
                                    if (NeoInstallCommon.GetProductInfo(osInfo.dwMajorVersion, osInfo.dwMinorVersion, osInfo.wServicePackMajor, osInfo.wServicePackMinor, out pdwReturnedProductType))
                                    {
                                        switch (pdwReturnedProductType)
                                        {
                                            case NeoInstallCommon.PRODUCT_ENTERPRISE:
                                                windowsName += " Enterprise Edition";
                                                break;

                                            case NeoInstallCommon.PRODUCT_ULTIMATE:
                                                windowsName += " Ultimate Edition";
                                                break;

                                            case NeoInstallCommon.PRODUCT_BUSINESS:
                                                windowsName += " Business Edition";
                                                break;

                                            case NeoInstallCommon.PRODUCT_HOME_PREMIUM:
                                                windowsName += " Home Premium Edition";
                                                break;

                                            case NeoInstallCommon.PRODUCT_HOME_BASIC:
                                                windowsName += " Home Basic Edition";
                                                break;

                                            default:
                                                windowsName += " Unknown Edition";
                                                break;
                                        }
                                    }
                                    break;
                                }

                                windowsName = "Windows Server 2008";
                                break;
                            case 1:
                                // Same pattern as 6.0: a workstation is Windows 7 with an edition
                                // from GetProductInfo, and anything else is Server 2008 R2.
                                if (osInfo.wProductType == NeoInstallCommon.VER_NT_WORKSTATION)
                                {
                                    windowsName = "Windows 7";
                                    UInt32 pdwReturnedProductType = 0;
                                    if (NeoInstallCommon.GetProductInfo(osInfo.dwMajorVersion, osInfo.dwMinorVersion, osInfo.wServicePackMajor, osInfo.wServicePackMinor, out pdwReturnedProductType))
                                    {
                                        switch (pdwReturnedProductType)
                                        {
                                            case NeoInstallCommon.PRODUCT_ENTERPRISE:
                                                windowsName += " Enterprise Edition";
                                                break;

                                            case NeoInstallCommon.PRODUCT_ULTIMATE:
                                                windowsName += " Ultimate Edition";
                                                break;

                                            case NeoInstallCommon.PRODUCT_BUSINESS:
                                                windowsName += " Business Edition";
                                                break;

                                            case NeoInstallCommon.PRODUCT_HOME_PREMIUM:
                                                windowsName += " Home Premium Edition";
                                                break;

                                            case NeoInstallCommon.PRODUCT_HOME_BASIC:
                                                windowsName += " Home Basic Edition";
                                                break;

                                            default:
                                                windowsName += " Unknown Edition";
                                                break;
                                        }
                                    }
                                    break;
                                }

                                windowsName = "Windows Server 2008 R2";
                                break;
                            case 2:
                                // 6.2 is split by product type only, with no edition lookup.
                                if (osInfo.wProductType == NeoInstallCommon.VER_NT_WORKSTATION)
                                {
                                    windowsName = "Windows 8";
                                }
                                else
                                {
                                    windowsName = "Windows Server 2012";
                                }
                                break;
                        }
                    }
                    // Any other NT major/minor pair, such as 5.3 or 6.3, leaves the sentinel
                    // untouched.
                    break;
            }

            // Only names that no branch set get a suffix, using the same workstation test as the
            // 6.x branches. wProductType 1 gives "Unknown Windows Client"; any other value,
            // including 0 after a failed call, gives "Unknown Windows Server".
            if (windowsName.Equals("Unknown Windows"))
            {
                if (osInfo.wProductType == 1)
                {
                    windowsName += " Client";
                }
                else
                {
                    windowsName += " Server";
                }
            }
             
            return windowsName;
        }

        /// <summary>
        /// Maps the running OS to OS_CLIENT (0), OS_SERVER (1) or OS_UNSUPPORTED (-1) using
        /// Environment.OSVersion instead of the native call; windowsName here only feeds debug
        /// output.
        /// </summary>
        public static int GetOSType()
        {
            NeoInstallMain.debug("[NeoInstallCommon]::[GetOSType]--NeoInstallCommon");
            System.OperatingSystem osInfo = System.Environment.OSVersion;
            string windowsName = null;

            
            // Writes platform and version to the console; windowsName is still null at this point,
            // which formats as an empty string.
            Console.WriteLine(
                "{0} (Platform {1} Version {2}.{3} Build {4})",
                windowsName,
                osInfo.Platform,
                osInfo.Version.Major,
                osInfo.Version.Minor,
                osInfo.Version.Build);

            // The 9x platform, and NT 4 just below, are rejected outright.
            switch (osInfo.Platform)
            {
                case PlatformID.Win32Windows:
                    return OS_UNSUPPORTED;

                case PlatformID.Win32NT:
                    if (osInfo.Version.Major == 4) return OS_UNSUPPORTED;
                    if (osInfo.Version.Major == 5)
                    {
                        // Within 5.x, 5.0 is unsupported, 5.1 is a client and 5.2 is a server; any
                        // other minor breaks out to the NT fallback below.
                        switch (osInfo.Version.Minor)
                        {
                            case 0:
                                windowsName = "Windows 2000";
                                NeoInstallMain.debug("[NeoInstallCommon]::[GetOSType] windowsName=" + windowsName);
                                return OS_UNSUPPORTED;

                            case 1:
                                windowsName = "Windows XP";
                                NeoInstallMain.debug("[NeoInstallCommon]::[GetOSType] windowsName=" + windowsName);
                                return OS_CLIENT;

                            case 2:
                                windowsName = "Windows Server 2003";
                                NeoInstallMain.debug("[NeoInstallCommon]::[GetOSType] windowsName=" + windowsName);
                                return OS_SERVER;

                            default:
                                break;
                        }
                    }
                    else if (osInfo.Version.Major == 6)
                    {
                        // Only 6.0 has a case, and it returns client for both Vista and Server
                        // 2008, since only the version number is examined.
                        switch (osInfo.Version.Minor)
                        { 
                            case 0:
                                windowsName = "Windows Vista or 2008";
                                NeoInstallMain.debug("[NeoInstallCommon]::[GetOSType] windowsName=" + windowsName);
                                return OS_CLIENT;
                        }
                    }
                    
                    // Every other NT version, including 6.1 and later, ends here and counts as a
                    // client.
                    NeoInstallMain.debug("[NeoInstallCommon]::[GetOSType] osInfo.PlatformはPlatformID.Win32NTだがそれ以上のことは不明のためOS_CLIENT扱い");
                    return OS_CLIENT;

                // Platforms other than the two Windows lines, such as Unix, also return OS_CLIENT
                // rather than unsupported.
                default:
                    Console.WriteLine(
                        "{0} (Platform {1} Version {2}.{3} Build {4})",
                        windowsName,
                        osInfo.Platform,
                        osInfo.Version.Major,
                        osInfo.Version.Minor,
                        osInfo.Version.Build);
                    NeoInstallMain.debug("[NeoInstallCommon]::[GetOSType] osInfo.Platformが不明のためOS_CLIENT扱い");
                    return OS_CLIENT;
                    
            }

        }
    }
}
