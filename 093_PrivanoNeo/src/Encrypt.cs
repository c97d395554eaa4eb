/*
 * Builds, checks and stores a license made of a serial number, a license key and two dates.
 * EncryptString turns bytes into an uppercase hex key using AES keyed by a string, and
 * DecryptString reverses this with the serial number as the key. ValidateLicenseKey first runs
 * ValidateSerialNo, then decrypts the key and checks its number and date fields against the
 * serial. The Read and Write methods move the four values to and from the shared Common settings
 * under matching setting names.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Data;
using System.Security.Cryptography;
using Privano.Neo;

namespace Privano.Neo
{
	//***************************************************************************
	//
	//		Encrypt
	//
	//***************************************************************************

	/// <summary>
	/// License information class. Stores License information.
	/// </summary>
	public class Encrypt
	{

		private string _SerialNo;
		private string _LicenseKey;
		private string _InstallDate;
		private string _LicenseRenewalDate;
		/// <summary>
		/// Static, so every Encrypt instance shares the one Common object that the most recent
		/// constructor call fetched.
		/// </summary>
		static private Common util;
		
		/// <summary>
		/// SerialNo member variable
		/// </summary>
		public string SerialNo
		{
			get { return _SerialNo; }
			set { _SerialNo = value; }
		}

		/// <summary>
		/// LicenseKey member variable
		/// </summary>
		public string LicenseKey
		{
			get { return _LicenseKey; }
			set { _LicenseKey = value; }
		}

		/// <summary>
		/// InstallDate member variable
		/// </summary>
		public string InstallDate
		{
			get { return _InstallDate; }
			set { _InstallDate = value; }
		}

		/// <summary>
		/// LicenseRenewalDate member variable
		/// </summary>
		public string LicenseRenewalDate
		{
			get { return _LicenseRenewalDate; }
			set { _LicenseRenewalDate = value; }
		}


		//***************************************************************************
		//	
		//	Constructor
		//	
		//***************************************************************************
		public Encrypt() 
		{
			//Common util constructor
			util = Common.GetInstance();

			//  Set Init Values
			this.SerialNo = string.Empty;
			this.LicenseKey = string.Empty;
			this.InstallDate = string.Empty;
			this.LicenseRenewalDate = string.Empty;
		
		}

		//***************************************************************************
		//	
		//	ResizeBytesArray
		//	
		//***************************************************************************
		private Byte[] ResizeBytesArray( Byte[] bytes, Int32 newSize )
		{
			// Fits any key string to the exact size Rijndael needs. A shorter input is
			// zero-padded: 5 bytes into 16 leaves bytes 5..15 as 0. A longer input wraps around
			// with XOR: 20 bytes into 16 XORs bytes 16..19 into positions 0..3.
			Byte[] newBytes = new Byte[newSize];
			
			if( bytes.Length <= newSize )
				for( int i = 0; i < bytes.Length; i++ )
					newBytes[i] = bytes[i];
			else
			{
				int j = 0;
				for( int i = 0; i < bytes.Length; i++ )
				{
					newBytes[j] ^= bytes[i];
					if( ++j >= newBytes.Length)
						j=0;
				}				
			}				
			return newBytes;
		}

		//***************************************************************************
		//	
		//	EncryptString
		//	
		//***************************************************************************
		public bool EncryptString(byte[] source, string key, out string strOut)
		{

			// All exceptions, including a null source or key, end in false with strOut left as "".
			bool boolResult = false;

			strOut = "";
			
			try
			{
				RijndaelManaged rjd = new RijndaelManaged();

				Byte[] keyByte = System.Text.Encoding.UTF8.GetBytes(key);
				// With RijndaelManaged's default 256-bit key and 128-bit block, this derives 32
				// key bytes and 16 IV bytes from the same UTF-8 key. DecryptString derives them
				// the same way, so the two methods match.
				rjd.Key = ResizeBytesArray( keyByte, rjd.Key.Length );
				rjd.IV = ResizeBytesArray( keyByte, rjd.IV.Length );

				MemoryStream ms= new MemoryStream();
				ICryptoTransform trans= rjd.CreateEncryptor();

				CryptoStream cs= new CryptoStream(ms, trans, CryptoStreamMode.Write);
				cs.Write(source, 0, source.Length);
				// Writes the final padded block. Without it ms would hold only whole blocks and
				// the output could not be decrypted.
				cs.FlushFinalBlock();
				byte[] encrypted= ms.ToArray();
					
				// Gives two uppercase hex digits per byte with no separators, for example {0x0A,
				// 0xFF} becomes "0AFF". DecryptString parses this format back.
				string result = BitConverter.ToString(encrypted).ToUpper().Replace("-","");
				strOut= result;

				cs.Close();
				ms.Close();

				boolResult = true;
			}
			catch
			{
				boolResult = false;
			}
			return boolResult;
		}

		//***************************************************************************
		//	
		//	DecryptString
		//	
		//***************************************************************************
		public bool DecryptString(string licenseKey, string serialNo, out byte[] result)
		{
			bool boolResult = false;
			result=null;
			try
			{

				// Dashes are stripped, so "AB-CD" and "ABCD" decode the same way.
				string subHex = licenseKey.Replace("-","");
				int intHex = 0;

				string nowSerialNo = "";
				// An empty serial falls back to a fixed key string, which matches the empty-serial
				// branch in ValidateLicenseKey.
				if( serialNo == "" )
				{
					nowSerialNo = "DEFAULT_KEY_PLACEHOLDER";
				}
				else
				{
					nowSerialNo=serialNo;
				}

				byte[] bytes = new byte[subHex.Length/2];

				// Two hex digits per byte: "ABCD" gives {0xAB, 0xCD}. With an odd length the last
				// Substring throws, and the outer catch returns false.
				for (int i=0; i < subHex.Length; i += 2)
				{
					intHex = Convert.ToInt16(subHex.Substring(i, 2 ), 16);
					bytes[i/2] = (byte)intHex;
				}

				// The Base64 encode here and the decode below give back the same bytes unchanged.
				string strIn = Convert.ToBase64String(bytes);

				RijndaelManaged rjd = new RijndaelManaged();

				Byte[] keyByte = System.Text.Encoding.UTF8.GetBytes(nowSerialNo);
				rjd.Key = ResizeBytesArray( keyByte, rjd.Key.Length );
				rjd.IV = ResizeBytesArray( keyByte, rjd.IV.Length );

				byte[] encrypted = Convert.FromBase64String(strIn);

				MemoryStream ms= new MemoryStream(encrypted);
				ICryptoTransform trans= rjd.CreateDecryptor();

				CryptoStream cs= new CryptoStream(ms, trans, CryptoStreamMode.Read);
				// Reads at most the first 15 plaintext bytes, the layout that ValidateLicenseKey
				// parses. A bad key or bad padding shows up as an exception from Read.
				result = new byte[15];

				try
				{
					cs.Read(result, 0, result.Length);
				}
				catch
				{
					cs.Close();
					ms.Close();
					return false;
				}

				cs.Close();
				ms.Close();
				boolResult = true;
			}
			catch
			{
				boolResult = false;
			}
			return boolResult;
		}

		//***************************************************************************
		//	
		//	ReadSettingInformation
		//	
		//***************************************************************************
		public bool ReadSettingInformation()
		{
			// Uses the path held by the shared Common instance.
			return ReadSettingInformation( util.SystemSettingPath );
		}

		//***************************************************************************
		//	
		//	ReadSettingInformation
		//	
		//***************************************************************************
		public bool ReadSettingInformation(string systemSettingsPath)
		{
			// Read System Settings
			bool boolResult = util.GetSetting();
			// If the settings cannot be loaded, all four properties keep their current values.
			if( boolResult == false )
				return false;

			// Rows with any other SettingName are ignored. If a name repeats, the last row wins.
			foreach(DataRow dRow in util.DataTableSystemSettings.Rows)
			{
				if( Convert.ToString(dRow["SettingName"]) == "SerialNo" )
				{
					string	buf = Convert.ToString( dRow[ "SettingValue" ] );
					if( string.IsNullOrEmpty(buf) )
						this.SerialNo = "";
					else
						this.SerialNo = buf;			
				}
				else if( Convert.ToString(dRow["SettingName"]) == "LicenseKey" )
				{
					string	buf = Convert.ToString( dRow[ "SettingValue" ] );
					if( string.IsNullOrEmpty(buf) )
						this.LicenseKey = "";
					else
						this.LicenseKey = buf;			
				}
				else if( Convert.ToString(dRow["SettingName"]) == "InstallDate" )
				{
					string	buf = Convert.ToString( dRow[ "SettingValue" ] );
					if( string.IsNullOrEmpty(buf) )
						this.InstallDate = "";
					else
						this.InstallDate = buf;			
				}
				else if( Convert.ToString(dRow["SettingName"]) == "LicenseRenewalDate" )
				{
					string	buf = Convert.ToString( dRow[ "SettingValue" ] );
					if( string.IsNullOrEmpty(buf) )
						this.LicenseRenewalDate = "";
					else
						this.LicenseRenewalDate = buf;
				}
			}
			return true;
		}
		
		//***************************************************************************
		//	
		//	WriteSettingInformation
		//	
		//***************************************************************************
		public bool WriteSettingInformation()
		{
			bool boolResult = false;

			Dictionary<String,String> dicArgs = new Dictionary<string, string>();
			// These keys are the same SettingName values that ReadSettingInformation looks for, so
			// written values can be read back.
			dicArgs.Add( "SerialNo", Convert.ToString( this.SerialNo ) );
			dicArgs.Add( "LicenseKey", Convert.ToString( this.LicenseKey ) );
			dicArgs.Add( "InstallDate", Convert.ToString( this.InstallDate ) );
			dicArgs.Add( "LicenseRenewalDate", Convert.ToString( this.LicenseRenewalDate ) );

			if( util.SetSetting( dicArgs ) == true )
				boolResult = true;
			else
				boolResult = false;

			return boolResult;
		}

		//***************************************************************************
		//	
		//	ValidateSerialNo
		//	
		//***************************************************************************
		public bool ValidateSerialNo(string SerialNo)
		{
			bool result = false;
			string HardwareModel = "";
			try
			{
				// An empty serial is treated as valid and skips every format check. A null serial
				// throws and ends in false.
				if( SerialNo.Length != 0 )
				{
					if( SerialNo.Length != 8 )
						return result;

					if( SerialNo.Substring(0,1).Equals("T") == false )
						return result;

					// Valid form: 'T', then 'C' or 'S', then '0' or A-Z, then five digits from
					// 00001 to 99999. For example "TCA00042" passes with the number 42.
					if( ( SerialNo.Substring(1,1).Equals("C") == false )  && ( SerialNo.Substring(1,1).Equals("S") == false ) )
						return result;

					HardwareModel = SerialNo.Substring(2,1);
					Byte[] bytArray = System.Text.Encoding.UTF8.GetBytes(HardwareModel);

					if( !HardwareModel.Equals("0") )
					{
						// UTF-8 bytes 65..90 are the ASCII uppercase letters A-Z.
						if( ( bytArray[0] < 65 ) || ( bytArray[0] > 90 ) )
							return result;
					}

					int WhitelabelNo = 0;
					try
					{
						WhitelabelNo = Convert.ToInt32(SerialNo.Substring(3,5));
					}
					catch
					{
						return result;
					}
					if( ( WhitelabelNo < 1 ) || ( 99999 < WhitelabelNo ) )
						return result;
				}

				result = true;
			}
			catch
			{
				result = false;
			}

			return result;
		}


		//***************************************************************************
		//	
		//	ValidateLicenseKey
		//	
		//***************************************************************************
		public bool ValidateLicenseKey(string licenseKey, string SerialNo)
		{
			bool result = false;
			
			try
			{
				if( ValidateSerialNo(SerialNo) == false )
					return result;

				// Rejects keys that contain lowercase hex digits, even though hex parsing would
				// accept them.
				if( licenseKey.Equals( licenseKey.ToUpper() ) == false )
					return result;

				byte[] subKey;
				if( DecryptString( licenseKey, SerialNo, out subKey) == false )
					return result;

				if( subKey.Length != 15 )
					return result;

				// Byte 0 must be 0x43 or 0x53, and byte 1 is not checked.
				if( subKey[0]  != 0x43 && subKey[0] != 0x53 )
					return result;
				
				string WhitelabelNoHex = "0x";
				int WhitelabelNo = 0;
				int InputWhitelabelNo = 0;
				// Bytes 2..5 are read as one big-endian number. For example 00 00 00 2A gives
				// "0x0000002A", and Convert.ToInt32 with base 16 accepts the "0x" prefix and
				// returns 42.
				WhitelabelNoHex += subKey[2].ToString("X").PadLeft(2,'0');
				WhitelabelNoHex += subKey[3].ToString("X").PadLeft(2,'0');
				WhitelabelNoHex += subKey[4].ToString("X").PadLeft(2,'0');
				WhitelabelNoHex += subKey[5].ToString("X").PadLeft(2,'0');

				try
				{
					WhitelabelNo = Convert.ToInt32( WhitelabelNoHex, 16);
				}
				catch
				{
					return result;
				}

			
				// With an empty serial, the key must carry FFFFFFFF in that field. Otherwise the
				// number must equal the serial's last five digits.
				if( SerialNo.Length == 0 )
				{
					if(WhitelabelNoHex != "0xFFFFFFFF" )
						return result;
				}
				else
				{
					string InputWhitelabelNoStr = SerialNo.Substring(3,5);
					try
					{
						InputWhitelabelNo = Convert.ToInt32( InputWhitelabelNoStr );
					}
					catch
					{
						return result;
					}
					if( WhitelabelNo != InputWhitelabelNo )
						return result;
				}
			
				string buf;
				buf =""; 

				// Bytes 6..9 form "yyyy/MM/dd", with byte 6 as the century part and byte 7 as the
				// year part. For example 20, 24, 5, 1 gives "2024/05/01". A byte of 255 prints as
				// "255", so all four bytes at 0xFF produce the "255255/255/255" value, which skips
				// the date check.
				buf = subKey[6].ToString("00");
				buf += subKey[7].ToString("00");
				buf += "/";
				buf += subKey[8].ToString("00");
				buf += "/";
				buf += subKey[9].ToString("00");
				if( buf.ToString() != "255255/255/255" )
				{
					try
					{
						// Only checks that the text parses as a date. The value itself is not
						// compared or stored.
						Convert.ToDateTime(buf);
					}
					catch
					{
						return result;
					}
				}
				result = true;
			}
			catch
			{
				result = false;
			}

			return result;
		}

	}
}
