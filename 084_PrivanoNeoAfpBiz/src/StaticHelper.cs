/*
 * Looks up names in a cached XML settings index loaded through AfpDa. The static instance field
 * runs the private constructor when the class is first used. That constructor builds the two
 * settings directory paths and loads the index. Reload replaces the data access object and index,
 * then refreshes StaticData settings. Both GetName overloads return the first matching Setting's
 * Name, or an empty string when nothing matches or the query throws.
 */
using System;
using System.Linq;

using System.Data;
using System.Xml.Linq;

using Privano.Neo.Afp.DataAccess;

namespace Privano.Neo.Afp.Biz
{
    public class StaticHelper : IDisposable
    {
		private static string _dirOfAfp = string.Empty;
		private static string _dirOfJx = string.Empty;
		private static AfpDa _da = null;
		private static XDocument _index = null;

		/// <summary>
		/// Creating this instance during static initialization loads _index before any static
		/// method reads it.
		/// </summary>
		private static StaticHelper thisInstance = new StaticHelper();

		public void Dispose()
        {
		}

		public static DataSet GetFiles()
		{
			return StaticData.GetFile();
		}

		public static XDocument GetIndex()
		{
			return _index;
		}
		public static string GetName(string user, string file)
        {
			Logging.DebugBegan ();

			string result = string.Empty;

			try
			{
				// A Setting lacking a User, File or Name child throws, which is caught below and
				// leaves the result empty.
				foreach (string name in _index.Root.Elements("Setting").Where(c => c.Element("User").Value.Equals(user) && c.Element("File").Value.Equals(file)).Select(c => c.Element("Name").Value))
				{
					result = name;
					break;
				}
			}
			catch(Exception ex)
			{
				Logging.DebugException (ex);
			}

			return result;
		}

		public static string GetName(string protocol, string user, string file, string sendOrReceive)
		{
			Logging.DebugBegan ();

			string result = string.Empty;

			try
            {
				// Protocol is compared case-insensitively here, but the Jxc/Zgn test is
				// case-sensitive, so an element holding "JXC" never matches. SendOrReceive is
				// checked only for Zgn.
				var result2 = _index.Root.Elements("Setting").Where
					(c => c.Element("Protocol").Value.ToUpper().Equals(protocol.ToUpper()) && 
						  c.Element("User").Value.Equals(user) && 
						  c.Element("File").Value.Equals(file) && (
								 (c.Element("Protocol").Value.Equals("Jxc")) || 
								 (c.Element("Protocol").Value.Equals("Zgn") && c.Element("SendOrReceive").Value.Equals(sendOrReceive))
                                )
							);

                if (0 < result2.Count())
                {
					result = result2.First().Element("Name").Value;
                }
            }
			catch(Exception ex)
			{
				Logging.DebugException (ex);
			}

			return result;
		}
		private StaticHelper()
        {
			initialize ();
        }
		~StaticHelper()
        {
			Dispose ();
        }
		public static void Reload()
        {
			Logging.DebugBegan ();

			_da = new AfpDa ();

			_da.SetLiberation ();

			_index = _da.CheckIndex ();

			StaticData.GetSettings ();

			Logging.DebugFinishing ();
        }

        private void initialize()
        {
			// Builds a backslash-joined path such as root\Settings\Afp.
			_dirOfAfp = string.Format ("{0}\\{1}\\{2}", Common.GetNeoRoot (), "Settings", "Afp");
			_dirOfJx = string.Format ("{0}\\{1}\\{2}", Common.GetNeoRoot (), "Settings", "JX");

			_da = new AfpDa ();

			_index = _da.CheckIndex();
        }

	}
}
