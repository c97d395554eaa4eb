/*
 * Works out a readable Windows name and reads a string value from the local machine registry.
 * GetPlatform fills OSVERSIONINFOEX through the ANSI GetVersionEx, then picks a name from platform
 * ID, major and minor version, product type and suite mask, asking GetProductInfo for the edition
 * on NT 6.x and 10. License only tests whether the uppercased name contains "SERVER", so the
 * wording of each name decides whether the machine counts as a server.
 */
using System;
using System.Runtime.InteropServices;

namespace Privano.Neo.LicenseUtility
{
	#region おまじない
	/// <summary>
	/// ユーティリティクラス
	/// </summary>
	public class Utility
	{
		/// <summary>
		/// Field order and sizes must match the native structure: with the default ANSI character
		/// set szCSDVersion takes 128 bytes, so five ints (20) plus 128 give OSVERSIONINFO_SIZE
		/// 148, and three shorts and two bytes add 8 for OSVERSIONINFOEX_SIZE 156.
		/// </summary>
		[StructLayout(LayoutKind.Sequential)]
		public struct OSVERSIONINFOEX
		{
			public int dwOSVersionInfoSize;
			public int dwMajorVersion;
			public int dwMinorVersion;
			public int dwBuildNumber;
			public int dwPlatformId;
			[MarshalAs(UnmanagedType.ByValTStr, SizeConst = 128)]
			public string szCSDVersion;
			public short wServicePackMajor;
			public short wServicePackMinor;
			public short wSuiteMask;
			public byte wProductType;
			public byte wReserved;
		}

		/// <summary>
		/// Bound to the ANSI entry point to match the ANSI layout of szCSDVersion; a zero result
		/// means the call failed.
		/// </summary>
		[DllImport("kernel32.dll", EntryPoint = "GetVersionExA")]
		static public extern int GetVersionEx(ref OSVERSIONINFOEX o);

		public const short OSVERSIONINFOEX_SIZE = 156;
		public const short OSVERSIONINFO_SIZE = 148;
		public const byte VER_PLATFORM_WIN32s = 0;
		public const byte VER_PLATFORM_WIN32_WINDOWS = 1;
		public const byte VER_PLATFORM_WIN32_NT = 2;
		public const short VER_SUITE_PERSONAL = 0x0200;
		public const short VER_SUITE_DATACENTER = 0x0080;
		public const short VER_SUITE_ENTERPRISE = 0x0002;
		public const short VER_SUITE_BLADE = 0x0400;
		/// <summary>
		/// Product type codes compared with the value GetProductInfo returns in GetPlatform.
		/// </summary>
		public const uint PRODUCT_BUSINESS = 6;
		public const uint PRODUCT_ENTERPRISE = 4;
		public const uint PRODUCT_HOME_BASIC = 2;
		public const uint PRODUCT_HOME_PREMIUM = 3;
		public const uint PRODUCT_ULTIMATE = 1;
		public const uint PRODUCT_UNDEFINED = 0;
		public const uint PRODUCT_HOME_BASIC_N = 5;
		public const uint PRODUCT_STANDARD_SERVER = 7;
		public const uint PRODUCT_DATACENTER_SERVER = 8;
		public const uint PRODUCT_SMALLBUSINESS_SERVER = 9;
		public const uint PRODUCT_ENTERPRISE_SERVER = 10;
		public const uint PRODUCT_STARTER = 11;
		public const uint PRODUCT_DATACENTER_SERVER_CORE = 12;
		public const uint PRODUCT_STANDARD_SERVER_CORE = 13;
		public const uint PRODUCT_ENTERPRISE_SERVER_CORE = 14;
		public const uint PRODUCT_ENTERPRISE_SERVER_IA64 = 15;
		public const uint PRODUCT_BUSINESS_N = 16;
		public const uint PRODUCT_WEB_SERVER = 17;
		public const uint PRODUCT_CLUSTER_SERVER = 18;
		public const uint PRODUCT_HOME_SERVER = 19;
		public const uint PRODUCT_STORAGE_EXPRESS_SERVER = 20;
		public const uint PRODUCT_STORAGE_STANDARD_SERVER = 21;
		public const uint PRODUCT_STORAGE_WORKGROUP_SERVER = 22;
		public const uint PRODUCT_STORAGE_ENTERPRISE_SERVER = 23;
		public const uint PRODUCT_SERVER_FOR_SMALLBUSINESS = 24;
		public const uint PRODUCT_SMALLBUSINESS_SERVER_PREMIUM = 25;
		public const uint PRODUCT_MULTIPOINT_PREMIUM_SERVER = 77;
		public const uint PRODUCT_PROFESSIONAL = 48;
		public const uint PRODUCT_CORE = 101;
		public const uint PRODUCT_EDUCATION = 121;
		public const uint PRODUCT_MOBILE_CORE = 104;
		public const uint PRODUCT_MOBILE_ENTERPRISE = 133;
		public const uint PRODUCT_IOTUAP = 123;
		/// <summary>
		/// Values of wProductType; GetPlatform tests only for VER_NT_WORKSTATION, so domain
		/// controllers and servers both get the server names.
		/// </summary>
		public const byte VER_NT_WORKSTATION = 1;
		public const byte VER_NT_DOMAIN_CONTROLLER = 2;
		public const byte VER_NT_SERVER = 3;

		/// <summary>
		/// Called only for major versions 6 and 10; its bool result decides whether an edition
		/// suffix is appended.
		/// </summary>
		[DllImport("Kernel32.dll")]
		static public extern bool GetProductInfo(
				int dwOSMajorVersion,
				int dwOSMinorVersion,
				int dwSpMajorVersion,
				int dwSpMinorVersion,
				out uint pdwReturnedProductType
			);
		#endregion

		/// <summary>
		///　NEO-EXCEL-SVR レジストリ値取得
		/// </summary>
		/// <param name="rGetValueName">値の名前</param>
		/// <returns>レジストリから取得した値</returns>
        public static string getRegistory(string rGetValueName)
        {
            string ret = "";
            // Reads under HKEY_LOCAL_MACHINE. A missing key makes OpenSubKey return null, and the
            // NullReferenceException that follows is caught, so "" is returned; a missing value
            // gives null, and a non-string value throws InvalidCastException to the caller.
            string subKey = @"SOFTWARE\DAL\PrivanoLiteNeo";

            try
            {
                Microsoft.Win32.RegistryKey regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(subKey);
                ret = (string)regKey.GetValue(rGetValueName);
                regKey.Close();
            }
            catch (System.NullReferenceException)
            {
                // レジストリを取得できませんでした
            }

            return ret;
        }

		/// <summary>
		/// プラットフォーム取得
		/// </summary>
		/// <returns>プラットフォーム</returns>
		public static string GetPlatform()
		{
			OSVERSIONINFOEX vex = new OSVERSIONINFOEX();
			vex.dwOSVersionInfoSize = OSVERSIONINFOEX_SIZE;
			// If the extended size is rejected, the call is retried with the basic size; if that
			// fails too and the fields stay zero, dwPlatformId 0 matches no case and the name
			// becomes "Unknown Windows Server".
			if (GetVersionEx(ref vex) == 0)
			{
				vex.dwOSVersionInfoSize = OSVERSIONINFO_SIZE;
				GetVersionEx(ref vex);
			}

			string name = "Unknown Windows";
			switch(vex.dwPlatformId)
			{
				// Win9x family: only major version 4 is named, and minor 10 with a CSD string of
				// "A" after removing spaces is Second Edition.
				case Utility.VER_PLATFORM_WIN32_WINDOWS:
					if(vex.dwMajorVersion == 4)
					{
						switch(vex.dwMinorVersion)
						{
							case 0:
								name = "Windows 95";
								break;
							case 10:
								if (vex.szCSDVersion.Length > 0 && vex.szCSDVersion.Replace(" ", "") == "A")
								{
									name = "Windows 98 Second Edition";
								}
								else
								{
									name = "Windows 98";
								}
								break;
							case 90:
								name = "Windows Me";
								break;
						}
					}
					break;
				case Utility.VER_PLATFORM_WIN32_NT:
					uint pt = 0;
					bool fret = false;
					switch (vex.dwMajorVersion)
					{
							case 4:
								name = "Windows NT 4.0";
								break;
						// NT 5.0 is always named as a Windows 2000 server variant, since only
						// suite bits pick the suffix; 5.2 gets Web Edition only when the suite
						// mask equals VER_SUITE_BLADE exactly, not when that bit is merely set.
						case 5:
								switch (vex.dwMinorVersion)
							{
								case 0:
									name = "Windows 2000";

									if ((vex.wSuiteMask & VER_SUITE_DATACENTER) == VER_SUITE_DATACENTER)
										name += " Datacenter Server";
									else if ((vex.wSuiteMask & VER_SUITE_ENTERPRISE) == VER_SUITE_ENTERPRISE)
										name += " Advanced Server";
									else
										name += " Server";
									break;
								case 1:
									name = "Windows XP";

									if ((vex.wSuiteMask & VER_SUITE_PERSONAL) == VER_SUITE_PERSONAL)
										name += " Home Edition";
									else
										name += " Professional";
									break;
								case 2:
									name = "Windows Server 2003";

									if ((vex.wSuiteMask & VER_SUITE_DATACENTER) == VER_SUITE_DATACENTER)
										name += " Datacenter Edition";
									else if ((vex.wSuiteMask & VER_SUITE_ENTERPRISE) == VER_SUITE_ENTERPRISE)
										name += " Enterprise Edition";
									else if (vex.wSuiteMask == VER_SUITE_BLADE)
										name += " Web Edition";
									else
										name += " Standard Edition";
									break;
							}
							break;
						// Product type separates client from server names; edition suffixes come
						// from GetProductInfo only for minor 0 and 3, and an unlisted code is
						// shown in parentheses, so pt 27 yields " Unknown Edition (27)".
						case 6:
							{
								fret = GetProductInfo(vex.dwMajorVersion, vex.dwMinorVersion, vex.wServicePackMajor, vex.wServicePackMinor, out pt);
								switch (vex.dwMinorVersion)
								{
									case 0:
										if (vex.wProductType == VER_NT_WORKSTATION)
										{
											name = "Windows Vista";
										}
										else
										{
											name = "Windows Server 2008";
										}
										if (fret == false)
										{
											break;
										}
										switch (pt)
										{
											case PRODUCT_ENTERPRISE:
												name += " Enterprise Edition";
												break;
											case PRODUCT_ULTIMATE:
												name += " Ultimate Edition";
												break;
											case PRODUCT_BUSINESS:
												name += " Business Edition";
												break;
											case PRODUCT_HOME_PREMIUM:
												name += " Home Premium Edition";
												break;
											case PRODUCT_HOME_BASIC:
												name += " Home Basic Edition";
												break;
											case PRODUCT_STANDARD_SERVER:
												name += " Standard Server";
												break;
											case PRODUCT_DATACENTER_SERVER:
												name += " DataCenter Server";
												break;
											case PRODUCT_SMALLBUSINESS_SERVER:
												name += " SmallBusiness Server";
												break;
											case PRODUCT_ENTERPRISE_SERVER:
												name += " Enterprize Server";
												break;
											default:
												name += " Unknown Edition";
												name += " (" + pt.ToString() + ")";
												break;
										}
										break;
									case 1:
										if (vex.wProductType == VER_NT_WORKSTATION)
										{
											name = "Windows 7";
										}
										else
										{
											name = "Windows Server 2008 R2";
										}
										break;
									case 2:
										if (vex.wProductType == VER_NT_WORKSTATION)
										{
											name = "Windows 8";
										}
										else
										{
											name = "Windows Server 2012";
										}
										break;
									case 3:
										if (vex.wProductType == VER_NT_WORKSTATION)
										{
											name = "Windows 8.1";
											if (fret == false)
											{
												break;
											}
											switch (pt)
											{
												case PRODUCT_PROFESSIONAL:
													name += " Pro";
													break;
												case PRODUCT_ENTERPRISE:
													name += " Enterprise";
													break;
												case PRODUCT_CORE:
													name += " Core Edition";
													break;
												case PRODUCT_HOME_BASIC:
													name += " Core Edition(Home Basic)";
													break;
												case PRODUCT_HOME_PREMIUM:
													name += " Core Edition(Home Premium)";
													break;
												default:
													name += " Unknown Edition";
													name += " (" + pt.ToString() + ")";
													break;
											}
										}
										else
										{
											name = "Windows Server 2012 R2";
											if (fret == false)
											{
												break;
											}
											switch (pt)
											{
												case PRODUCT_STANDARD_SERVER:
													name += " Standard";
													break;
												case PRODUCT_DATACENTER_SERVER:
													name += " Datacenter";
													break;
												case PRODUCT_HOME_SERVER:
													name += " Essentials";
													break;
												default:
													name += " Unknown Edition";
													name += " (" + pt.ToString() + ")";
													break;
											}
										}
										break;
								}
							}
							break;
						// Only minor 0 is named; the server branch always reads "Windows Server
						// 2016" whatever the build, with an edition only when GetProductInfo
						// succeeded.
						case 10:
							fret = GetProductInfo(vex.dwMajorVersion, vex.dwMinorVersion, vex.wServicePackMajor, vex.wServicePackMinor, out pt);
							switch (vex.dwMinorVersion)
							{
								case 0:
									if (vex.wProductType == VER_NT_WORKSTATION)
									{
										name = "Windows 10";
										if (fret == false)
										{
											break;
										}
										switch (pt)
										{
											case PRODUCT_PROFESSIONAL:
												name += " Pro";
												break;
											case PRODUCT_ENTERPRISE:
												name += " Enterprise";
												break;
											case PRODUCT_CORE:
												name += " Home";
												break;
											case PRODUCT_EDUCATION:
												name += " Education";
												break;
											case PRODUCT_MOBILE_CORE:
												name += " Mobile";
												break;
											case PRODUCT_MOBILE_ENTERPRISE:
												name += " Mobile Enterprise";
												break;
											case PRODUCT_IOTUAP:
												name += " IoT Core";
												break;
											default:
												name += " Unknown Edition";
												name += " (" + pt.ToString() + ")";
												break;
										}

									}
									else
									{
										name = "Windows Server 2016";
										if (fret == true)
										{
											switch (pt)
											{
												case PRODUCT_STANDARD_SERVER:
													name += " Standard";
													break;
												case PRODUCT_DATACENTER_SERVER:
													name += " Datacenter";
													break;
												case PRODUCT_HOME_SERVER:
													name += " Essentials";
													break;
												case PRODUCT_STORAGE_STANDARD_SERVER:
													name += " Storage Standard";
													break;
												case PRODUCT_STORAGE_WORKGROUP_SERVER:
													name += " Storage Workgroup";
													break;
												case PRODUCT_MULTIPOINT_PREMIUM_SERVER:
													name += " MultiPoint Premium Server";
													break;
												default:
													name += " Unknown Edition";
													name += " (" + pt.ToString() + ")";
													break;
											}
										}
									}
									break;
							}
							break;
					}
					break;
			}
			// Any combination not named above keeps "Unknown Windows" and is tagged Client or
			// Server by product type alone, and the Server tag still makes License treat the
			// machine as a server.
			if(name == "Unknown Windows")
			{
				if(vex.wProductType == VER_NT_WORKSTATION)
				{
					name += " Client";
				}
				else
				{
					name += " Server";
				}
			}
			return name;
		}

	}
}
