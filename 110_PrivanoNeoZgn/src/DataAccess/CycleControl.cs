/*
 * Keeps per-file cycle numbers for sending and receiving in an XML document whose Status root
 * holds a Version, a UserInfo list of users and a FileInfo list of ZenginFileInfo entries. The
 * constructor prepares the Cycle settings folder under the application path and resolves the
 * document path, CreateRoot builds an empty document, and the file methods find an entry by file
 * name and direction. Any direction containing "RECEIVE" in any case is folded to "Receive"; other
 * strings are matched as given. UpdateFile adds a missing entry before setting its cycle, and
 * GetCycleNo falls back to 0.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Xml.Linq;

using Privano.Neo.Base.DataAccesses;

namespace Privano.Neo.Zgn.DataAccess
{
    public class CycleControl : XsdAccess
    {
        #region public constant
        public const string XE_ROOT = "Status";
        public const string XE_VERSION = "Version";
        public const string XE_USERINFO = "UserInfo";
        public const string XE_USER = "User";
        public const string XE_FILEINFO = "FileInfo";
        public const string XE_ZFI = "ZenginFileInfo";
        public const string XE_FILE = "File";
        public const string XE_SOR = "SendOrReceive";
        public const string XE_CYCLE = "CycleNo";
        #endregion

        #region protected constant
        /// <summary>
        /// Joins five parts with backslashes, giving application path\Data\ZGN\Client\Cycle in the
        /// constructor.
        /// </summary>
        protected const string FM_DIR = @"{0}\{1}\{2}\{3}\{4}";
        #endregion

        /// <summary>
        /// コンストラクタ、一般的にはファイルパスだが、ファイル名と判断できればデータベースのカレントディレクトリ
        /// </summary>
        public CycleControl(string name)
        {
            Logging.DebugBegan();
            settingDirectory = string.Format(FM_DIR, Common.GetInstance().ApplicationPath, "Data", "ZGN", "Client", "Cycle");
            string di = string.Empty;
            Common.GetInstance().CheckFolder(settingDirectory, string.Empty, ref di);
            path = createFullName(name);
        }

        /// <summary>
        /// フルパスを作成
        /// </summary>
        protected override string createFullName(string name)
        {
            Logging.DebugBegan();

            // An empty name yields the folder itself; a null name throws here.
            if (name.Equals(string.Empty)) return settingDirectory;
            try
            {
                // A rooted path such as C:\x\a.xml is returned unchanged; a relative string makes
                // the constructor throw, which is swallowed so the code falls through.
                Uri hurl = new Uri(name, UriKind.Absolute);
                if (hurl.IsAbsoluteUri) { return name; }
            }
            catch (Exception) { }

            try
            {
                // Only checks that the name parses as a relative URI; a failure is rethrown.
                Uri rurl = new Uri(name, UriKind.Relative);
            }
            catch (Exception e)
            {
                throw e;
            }
            // For the name cycle this gives settingDirectory\<today as yyyyMMdd>_cycle.xml, while
            // cycle.xml keeps its own extension; the check is case-sensitive, so a.XML becomes
            // a.XML.xml.
            return string.Format("{0}\\{1:yyyyMMdd}_{2}{3}", settingDirectory, DateTime.Now, name
                    , System.IO.Path.GetExtension(name).Equals(".xml") ? string.Empty : ".xml");
        }

        public XDocument CreateRoot()
        {
            Logging.DebugBegan();
            XDocument xd = XsdAccess.Create(XE_ROOT);
            // The xs and xsi namespace declarations take their URIs from the NsXs and NsXsi index
            // values.
            xd.Root.Add(
                     new XAttribute(XNamespace.Xmlns + "xs", GetIndexValue("NsXs"))
                    , new XAttribute(XNamespace.Xmlns + "xsi", GetIndexValue("NsXsi"))
                );
            xd.Root.Add(new XElement(XE_VERSION, "1.0.0.0"));
            {// ユーザ情報の追加
                XElement xuserinfo = new XElement(XE_USERINFO);
                xd.Root.Add(xuserinfo);
            }
            {// ファイル情報の追加
                XElement xfileinfo = new XElement(XE_FILEINFO);
                xd.Root.Add(xfileinfo);
            }
            return xd;
        }

        public void CreateUser(XDocument setting, string user)
        {
            // Needs the UserInfo element that CreateRoot adds; duplicate users are not checked.
            setting.Root.Element(XE_USERINFO).Add(new XElement(XE_USER, user));
        }

        public XElement CreateFile(XDocument setting, string file, string sendOrReceive)
        {
            Logging.DebugBegan();
            string sor = sendOrReceive;
            if(sor.ToUpper().Contains("RECEIVE")) { sor = "Receive"; }

            // Each entry must have File and SendOrReceive children, or reading Value throws.
            IEnumerable<XElement> fi = from c in setting.Root.Element(XE_FILEINFO).Elements(XE_ZFI)
                                       where c.Element(XE_FILE).Value.Equals(file) && c.Element(XE_SOR).Value.Equals(sor)
                                       select c;
            // An existing file and direction pair gives null, so callers must check for it; a new
            // entry starts with an empty CycleNo.
            if (0 < fi.Count()) {
                return null;
            }
            XElement x = new XElement(XE_ZFI);
            x.Add(new XElement(XE_FILE, file), new XElement(XE_SOR, sor));
            x.Add(new XElement(XE_CYCLE));
            setting.Root.Element(XE_FILEINFO).Add(x);
            return x;
        }

        public XElement UpdateFile(XDocument setting, string file, string sendOrReceive, int cycle)
        {
            Logging.DebugBegan();
            string sor = sendOrReceive;
            if (sor.ToUpper().Contains("RECEIVE")) { sor = "Receive"; }
            IEnumerable<XElement> fi = from c in setting.Root.Element(XE_FILEINFO).Elements(XE_ZFI)
                                       where c.Element(XE_FILE).Value.Equals(file) && c.Element(XE_SOR).Value.Equals(sor)
                                       select c;
            XElement x = null;
            if (fi.Count() <= 0)
            {
                // No entry matched, so CreateFile adds one and does not return null here.
                x = CreateFile(setting, file, sor);
            }
            else
            {
                x = fi.First();
            }
            // The number is stored as text, so 7 becomes "7".
            x.Element(XE_CYCLE).SetValue(cycle);
            return x;
        }

        public int GetCycleNo(XDocument setting, string file, string sendOrReceive)
        {
            Logging.DebugBegan();
            string sor = sendOrReceive;
            if (sor.ToUpper().Contains("RECEIVE")) { sor = "Receive"; }
            IEnumerable<XElement> fi = from c in setting.Root.Element(XE_FILEINFO).Elements(XE_ZFI)
                                       where c.Element(XE_FILE).Value.Equals(file) && c.Element(XE_SOR).Value.Equals(sor)
                                       select c;
            if (fi.Count() <= 0) { return 0; }
            XElement x = fi.First();
            int ret = 0;
            // The empty CycleNo left by CreateFile fails to parse, so a new entry reads as 0, the
            // same as a missing one.
            if (!int.TryParse(x.Element(XE_CYCLE).Value, out ret)) { ret = 0; }
            return ret;
        }

    }
}
