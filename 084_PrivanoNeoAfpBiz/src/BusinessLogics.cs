using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using System.Xml;
using System.Xml.Linq;
using Privano.Neo.Afp.DataAccess;
using Privano.Neo.Afp.DataAccess.ClassesV1;
using Privano.Neo.Afp.DataAccess.ClassesV1.Attributes;

namespace Privano.Neo.Afp.Biz
{
    public class BusinessLogics
    {
        protected ErrorList errorList;
        protected string applicationFlowName;
        protected ApplicationFlow applicationFlow;
        protected ApplicationUnit applicationUnit;

        protected readonly string prohibitedCharactersOnName = @"\/:*?""<>|&";
        protected readonly string prohibitedFileName = "NeoAfp.exe";

        // 半角空白(0x0020)、全角スペース(0x3000)、改行文字(\r\n)、水平タブ（\t）
        readonly char[] WhiteSpaceCollapse = " 　\r\n\t".ToCharArray();

        public enum FlowType
        {
            Send,
            Receive,
            // BOX 受信のフロー（082 が数える）
            Box
        }

        #region Constructors

        public BusinessLogics()
        {
            this.applicationFlow = null;
            this.applicationUnit = null;
            this.errorList = null;
            this.applicationFlowName = null;
        }

        public BusinessLogics(string name)
            : this()
        {
            this.applicationFlowName = name;
            this.applicationFlow = null;
            this.applicationUnit = null;
            this.errorList = null;
        }

        public BusinessLogics(ApplicationFlow af)
            : this(af.Name)
        {
            this.applicationFlow = af;
        }

        public BusinessLogics(ApplicationFlow af, ApplicationUnit au)
            : this(af)
        {
            Logging.DebugBegan();
            this.applicationUnit = au;
            Logging.DebugFinishing();
        }

        #endregion Constructors

        public ErrorList CheckValidation()
        {
            Logging.DebugBegan();

            this.errorList = this.createErrorList();

            // The check of a period.
            this.checkExpiration();

            // The check of the setting file.
            if (this.errorList == null || this.errorList.Count <= 0)
            {
                this.checkApplicationFlow();
            }

            return this.errorList;
        }

        #region Protected Methods

        protected ErrorList createErrorList()
        {
            Logging.DebugBegan();

            if (this.errorList == null)
            {
                this.errorList = new ErrorList();
            }
            this.errorList.Clear();

            return this.errorList;
        }

        protected string getErrorMessages(string code, params string[] variables)
        {
            Logging.DebugBegan();
            
            var common = StaticData.GetCommon();
            common.MessageID = code;
            return string.Format(@"{0}", common.GetFixedMessage().Replace(@"\r\n", "\r\n"));
        }

        protected string getControlName(object up, string name)
        {
            Logging.DebugBegan();

            try
            {
                BindingTargetAttribute bindingTargetAttribute =
                    up.GetType().GetProperty(name).
                       GetCustomAttributes(typeof(BindingTargetAttribute), true)[0] as BindingTargetAttribute;
                if (bindingTargetAttribute == null)
                {
                    return string.Empty;
                }

                return bindingTargetAttribute.GetName();
            }
            catch (Exception)
            {
                return string.Empty;
            }
        }

        protected bool containsProhibitedCharacters(string text, string prohibited)
        {
            if (text.Equals(string.Empty))
            {
                return false;
            }

            if (text.Trim(WhiteSpaceCollapse).Equals(string.Empty))
            {
                return true;
            }

            if (text.Trim(WhiteSpaceCollapse).Substring(0, 1).Equals("-"))
            {
                return true;
            }

            for (int i = 0; i < prohibited.Length; i++)
            {
                if (text.Contains(prohibited.Substring(i, 1)))
                {
                    return true;
                }
            }

            return false;
        }

        protected bool containsProhibitedCharactersForFile(string path, string prohibited)
        {
            if (path.Equals(string.Empty))
            {
                return false;
            }

            if (path.Trim(WhiteSpaceCollapse).Equals(string.Empty))
            {
                return true;
            }

            for (int i = 0; i < prohibited.Length; i++)
            {
                if (path.Contains(prohibited.Substring(i, 1)))
                {
                    return true;
                }
            }

            return false;
        }

        protected bool containsProhibitedCharactersWithinFileName(string path)
        {
            if (path.Equals(string.Empty))
            {
                return false;
            }

            string prohibited = new string(Path.GetInvalidPathChars());
            if (containsProhibitedCharactersForFile(path, prohibited))
            {
                return true;
            }

            string name = Path.GetFileName(path);
            prohibited = new string(Path.GetInvalidFileNameChars());
            if (containsProhibitedCharactersForFile(name, prohibited))
            {
                return true;
            }

            return false;
        }

        protected bool containsIllegalFileName(string path)
        {
            if (path.Equals(string.Empty))
            {
                return false;
            }

            if (path.ToUpper().Contains(prohibitedFileName.ToUpper()))
            {
                return true;
            }

            return false;
        }

        protected bool isAbsoluteFileCorrect(string address)
        {
            // 入力しない場合。
            if (address.Equals(string.Empty))
            {
                return true;
            }

            try
            {
                var uriResult = new Uri(address, UriKind.Absolute);
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        protected bool isFileNameCorrect(string address)
        {
            // 入力しない場合。
            if (address.Equals(string.Empty))
            {
                return true;
            }

            try
            {
                var info = new FileInfo(address);
                var invalidPathChars = Path.GetInvalidPathChars();
                for (var i = 0; i < invalidPathChars.Length; i++)
                {
                    // ディレクトリ・パスに不正文字が含まれるかチェック。
                    if (info.DirectoryName.Contains(invalidPathChars[i]))
                    {
                        return false;
                    }
                }

                var invalidFileNameChars = Path.GetInvalidFileNameChars();
                for (var i = 0; i < invalidFileNameChars.Length; i++)
                {
                    // ファイル名に不正文字が含まれるかチェック。
                    if (info.Name.Contains(invalidFileNameChars[i]))
                    {
                        return false;
                    }
                }

                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Performs the validation of the settings of the application flow.
        /// </summary>
        private void checkApplicationFlow()
        {
            Logging.DebugBegan();

            AfSetting afSetting = new AfSetting(this.applicationFlow);
            this.errorList.AddRange(afSetting.Check());
        }

        /// <summary>
        /// Period check.
        /// </summary>
        private void checkExpiration()
        {
            Logging.DebugBegan();

            string strSettingExpires = "License";

            // ライセンスのチェック
            if (StaticData.IsLicenseExpired(ApplicationFlow.GetLastUpdated(this.applicationFlow.Name)))
            {
                string strCode_160 = "10202156";
                this.errorList.Add(new ErrorInfoAfp(strSettingExpires, this.getErrorMessages(strCode_160, this.applicationFlow.Name), strCode_160));
                StaticData.PutError(strCode_160, this.applicationFlow.Name);
            }
        }

        #endregion Protected Methods

        #region Static Methods

        #region Settings/Afp/*.xml

        public static string GetName(string user, string file)
        {
            string ret = string.Empty;

            XElement index = StaticHelper.GetIndex().Root;

            var collection =
                from c in index.Element("Settings").Elements("Setting")
                where c.Element("User").Value.Equals(user) &&
                      c.Element("File").Value.Equals(file)
                select c;

            if (collection.Count() <= 0)
            {
                return ret;
            }

            ret = collection.First().Element("Name").Value;

            return ret;
        }

        public static string GetName(string protocol, string user, string file)
        {
            string ret = string.Empty;

            XElement index = StaticHelper.GetIndex().Root;

            var collection =
                from c in index.Element("Settings").Elements("Setting")
                where c.Element("Protocol").Value.ToUpper().Equals(protocol.ToUpper()) &&
                      c.Element("User").Value.Equals(user) &&
                      c.Element("File").Value.Equals(file)
                select c;

            if (collection.Count() <= 0)
            {
                return ret;
            }

            ret = collection.First().Element("Name").Value;

            return ret;
        }

        public static string GetName(string protocol, string user, string file, string sendOrReceive)
        {
            string ret = string.Empty;

            XElement index = StaticHelper.GetIndex().Root;

            var collection =
                from c in index.Element("Settings").Elements("Setting")
                where c.Element("Protocol").Value.ToUpper().Equals(protocol.ToUpper()) &&
                      c.Element("User").Value.Equals(user) &&
                      c.Element("File").Value.Equals(file) &&
                      (
                        c.Element("Protocol").Value.ToUpper().Equals(Common.Protocol.Webdav.ToString().ToUpper()) ||
                        (
                          c.Element("Protocol").Value.ToUpper().Equals(Common.Protocol.Aws.ToString().ToUpper()) &&
                          c.Element("SendOrReceive").Value.Equals(sendOrReceive)
                        )
                      )
                select c;

            if (collection.Count() <= 0)
            {
                return ret;
            }

            ret = collection.First().Element("Name").Value;

            return ret;
        }

        /// <summary>
        /// Gets the setting file name from the user ID and the file name.
        /// Setting file name is a unique value.
        /// </summary>
        /// <param name="user"></param>
        /// <param name="file"></param>
        /// <returns></returns>
        public static string GetNameByUserFile(string user, string file)
        {
            string ret = string.Empty;

            string strDirectorySource = string.Format(@"{0}\{1}\{2}", Common.GetNeoRoot(), "Settings", "Afp");
            XmlDocument document = new XmlDocument();
            XmlNode node = null;
            string strText = string.Empty;
            DirectoryInfo infoSource = new DirectoryInfo(strDirectorySource);
            foreach (FileInfo fileSource in infoSource.GetFiles("*.xml"))
            {
                strText = string.Empty;

                try
                {
                    using (StreamReader reader = fileSource.OpenText())
                    {
                        document.Load(reader);
                    }

                    node = document.SelectSingleNode("ApplicationFlow/Sequence/Applications/ApplicationUnit/User");
                    if (node == null)
                    {
                        continue;
                    }
                    strText = node.InnerText;
                    if (!user.Equals(strText))
                    {
                        continue;
                    }

                    node = document.SelectSingleNode("ApplicationFlow/Sequence/Applications/ApplicationUnit/File");
                    if (node == null)
                    {
                        continue;
                    }
                    strText = node.InnerText;
                    if (!file.Equals(strText))
                    {
                        continue;
                    }

                    ret = Path.GetFileNameWithoutExtension(fileSource.Name);

                    break;
                }
                catch (Exception e)
                {
                    Logging.DebugException(e);
                    continue;
                }
            }

            return ret;
        }

        /// <summary>
        /// Gets the number of matching entries for the flows of the user.
        /// </summary>
        /// <param name="user">The user.</param>
        /// <param name="flowType">Type of the flow.</param>
        /// <param name="dsFile">The ds file.</param>
        /// <returns>The number of matching entries.</returns>
        public static int FlowCount(string user, FlowType flowType, DataSet dsFile)
        {
            Logging.DebugBegan();

            int iCounter = 0;

            string strDirectorySource = string.Format(@"{0}\{1}\{2}", Common.GetNeoRoot(), "Settings", "Afp");
            XmlDocument document = new XmlDocument();
            XmlNode node = null;
            string strText = string.Empty;
            DirectoryInfo infoSource = new DirectoryInfo(strDirectorySource);
            foreach (FileInfo fileSource in infoSource.GetFiles("*.xml"))
            {
                strText = string.Empty;

                try
                {
                    using (StreamReader reader = fileSource.OpenText())
                    {
                        document.Load(reader);
                    }

                    node = document.SelectSingleNode("ApplicationFlow/Sequence/Applications/ApplicationUnit/User");
                    if (node == null)
                    {
                        continue;
                    }
                    strText = node.InnerText;
                    if (!user.Equals(strText))
                    {
                        continue;
                    }

                    node = document.SelectSingleNode("ApplicationFlow/Sequence/Applications/ApplicationUnit/File");
                    if (node == null)
                    {
                        continue;
                    }
                    strText = node.InnerText;
                    DataView dv = new DataView(dsFile.Tables[0]);
                    string query = string.Format("User = '{0}' And File = '{1}' And SendOrReceive = '{2}'", user.Replace("'", "''"), strText.Replace("'", "''"), flowType.ToString());
                    dv.RowFilter = query;
                    iCounter = iCounter + dv.Count;
                }
                catch (Exception e)
                {
                    Logging.DebugException(e);
                }
            }

            return iCounter;
        }

        public static bool Contains(string name)
        {
            Logging.DebugBegan();

            bool result = false;

            string settingsAfpPath = string.Format(@"{0}\{1}\{2}", Common.GetNeoRoot(), "Settings", "Afp");
            string targetFullPath = string.Format(@"{0}\{1}.xml", settingsAfpPath, name);
            Logging.Debug(string.Format("{0} contains in {1}.", targetFullPath, settingsAfpPath));
            if (File.Exists(targetFullPath))
            {
                result = true;
            }

            return result;
        }

        
        public static bool Contains(string user, string file)
        {
            Logging.DebugBegan();

            bool result = false;

            string strDirectorySource = string.Format(@"{0}\{1}\{2}", Common.GetNeoRoot(), "Settings", "Afp");
            XmlDocument document = new XmlDocument();
            XmlNode node = null;
            string strText = string.Empty;
            DirectoryInfo infoSource = new DirectoryInfo(strDirectorySource);
            foreach (FileInfo fileSource in infoSource.GetFiles("*.xml"))
            {
                strText = string.Empty;

                try
                {
                    using (StreamReader reader = fileSource.OpenText())
                    {
                        document.Load(reader);
                    }

                    node = document.SelectSingleNode("ApplicationFlow/Sequence/Applications/ApplicationUnit/User");
                    if (node == null)
                    {
                        continue;
                    }
                    strText = node.InnerText;
                    if (!user.Equals(strText))
                    {
                        continue;
                    }

                    node = document.SelectSingleNode("ApplicationFlow/Sequence/Applications/ApplicationUnit/File");
                    if (node == null)
                    {
                        continue;
                    }
                    strText = node.InnerText;
                    if (!file.Equals(strText))
                    {
                        continue;
                    }

                    result = true;

                    break;
                }
                catch (Exception e)
                {
                    Logging.DebugException(e);
                    continue;
                }
            }

            return result;
        }

        /// <summary>
        /// Converts the specified instance.
        /// </summary>
        /// <param name="instance">The instance.</param>
        /// <returns></returns>
#if CLASSES_V0 // 旧モデル（085 Classes\）は ClassesV1 と一つにしたため、この向きの変換は下の Convert と同じになります。
        public static ApplicationFlow Convert(Privano.Neo.Afp.DataAccess.Classes.ApplicationFlow instance)
        {
            ApplicationFlow result = null;

            try
            {
                result = new Privano.Neo.Afp.DataAccess.AfpDa().Convert(instance);
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
            }

            return result;
        }

#endif
        /// <summary>
        /// Converts the specified instance.
        /// </summary>
        /// <param name="instance">The instance.</param>
        /// <returns></returns>
        public static Privano.Neo.Afp.DataAccess.ClassesV1.ApplicationFlow Convert(ApplicationFlow instance)
        {
            Privano.Neo.Afp.DataAccess.ClassesV1.ApplicationFlow result = null;

            try
            {
                result = new Privano.Neo.Afp.DataAccess.AfpDa().Convert(instance);
            }
            catch (Exception e)
            {
                Logging.DebugException(e);
            }

            return result;
        }

        #endregion Settings/Afp/*.xml

        #endregion Static Methods
    }
}
