using Privano.Neo.JxClient;
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Resources;
using System.Text;

namespace Privano.Neo.Afp.DataAccess
{
    /// <summary>
    /// A class of utility.
    /// </summary>
    public class Utility
    {
        // 絞り込み式の組み立ては Neo 共通の Privano.Neo.Utility に一つにしてあります。
        public static string QualifyWhereCondition(string format, params string[] values) { return Privano.Neo.Utility.QualifyWhereCondition(format, values); }
        public static string ConnectConditions(params string[] conditions) { return Privano.Neo.Utility.ConnectConditions(conditions); }
        public static string CreateInCondition(string column, params string[] values) { return Privano.Neo.Utility.CreateInCondition(column, values); }
        public static string CreateNotInCondition(string column, params string[] values) { return Privano.Neo.Utility.CreateNotInCondition(column, values); }

        /// <summary>
        /// Remove files.
        /// </summary>
        /// <param name="info">An instance of DirectoryInfo.</param>
        /// <param name="expiration">Expiration date.</param>
        private static void removeFiles(DirectoryInfo info, DateTime expiration)
        {
            Logging.DebugBegan();

            try
            {
                // Prepare directory and files info.
                DirectoryInfo[] subDirectories = info.GetDirectories();
                // The file list is taken before the subfolders are processed; deleting inside
                // subfolders does not change this list.
                FileInfo[] files = info.GetFiles();

                // Iterate directories.
                foreach (DirectoryInfo d in subDirectories)
                {
                    // Remove recursively.
                    removeFiles(d, expiration);

                    // Remove empty folder.
                    DirectoryInfo temp = new DirectoryInfo(d.FullName);
                    // A fresh DirectoryInfo re-reads the folder after the recursive pass; only a
                    // folder left with no files and no subfolders is deleted, and the folder
                    // passed in at the top is never removed itself.
                    if (temp.GetFiles().Length == 0 && temp.GetDirectories().Length == 0)
                    {
                        temp.Delete();
                    }
                }

                // Write debug logging.
                Logging.Debug(string.Format("'{0}'", info.FullName));

                // Remove comsumed data files.
                // Parameters.
                DateTime timestamp = DateTime.MaxValue;

                // Iterate files.
                foreach (FileInfo f in files)
                {
                    // Target file named by timestamp, and expired.
                    if (17 <= f.Name.Length && DateTime.TryParse(string.Format("{0}/{1}/{2} {3}:{4}:{5}.{6}", f.Name.Substring(0, 4), f.Name.Substring(4, 2), f.Name.Substring(6, 2), f.Name.Substring(8, 2), f.Name.Substring(10, 2), f.Name.Substring(12, 2), f.Name.Substring(14, 3)), out timestamp) && timestamp < expiration)
                    {
                        // Remove.
                        f.Delete();
                        // A name that parses is judged only by its embedded time; if that time is
                        // not expired, the file is then judged by its last write time instead.
                        Logging.Debug(string.Format("'{0}' removed.", f.FullName));
                    }
                    // Otherwise, judge by last write time.
                    else
                    {
                        // Names shorter than 17 characters, or whose first 17 characters do not
                        // parse as a date, fall back to the last write time. For example
                        // "20240105093015123.dat" reads as 2024/01/05 09:30:15.123.
                        timestamp = f.LastWriteTime;
                        if (timestamp < expiration)
                        {
                            // Remove.
                            f.Delete();
                            Logging.Debug(string.Format("'{0}' removed.", f.FullName));
                        }
                    }
                }
            }
            catch (Exception caught)
            {
                // Rethrows.
                throw caught;
            }

            // The closing debug entry is written only when no exception escaped, because the catch
            // rethrows.
            Logging.DebugFinishing();
        }

        /// <summary>
        /// Frame 0 is this method, so the namespace returned is the one declaring Utility.
        /// </summary>
        public static string GetNamespace()
        {
            // Current class name.
            string currentClassName = new System.Diagnostics.StackTrace().
                GetFrame(0).GetMethod().DeclaringType.Namespace;

            // Return.
            return string.Format("{0}", currentClassName);
        }

        public static string GetResourcesFolder()
        {
            // The manifest resource prefix is this class's namespace plus ".Resources", so
            // embedded files must sit under a Resources folder of this assembly.
            return string.Format("{0}.{1}", GetNamespace(), "Resources");
        }

        public static string GetIndexString(string key)
        {
            return Resources.Index.ResourceManager.GetString(key);
        }

        public static string GetApplicationString(string key)
        {
            return Resources.ApplicationTypes.ResourceManager.GetString(key);
        }

        public static string GetProgressMessageString(string key)
        {
            return Resources.ProgressMessage.ResourceManager.GetString(key);
        }

        /// <summary>
        /// The key is first mapped to a file name through the Index resource. The stream is null
        /// when no embedded resource has the composed name.
        /// </summary>
        public static Stream GetResourceStream(string key)
        {
            // Get file name.
            string fileName = Utility.GetIndexString(key);

            // Get assembly.
            return Assembly.GetExecutingAssembly().GetManifestResourceStream(string.Format("{0}.{1}", Utility.GetResourcesFolder(), fileName));
        }

        /// <summary>
        /// Prepare file system.
        /// </summary>
        public static void PrepareFileSystem()
        {
            Logging.DebugBegan();

            try
            {
                // First, check the folder for transaction.
                string neoRoot = Common.GetNeoRoot();
                string message = string.Empty;

                // Common data instance.
                Common common = Common.GetInstance();

                // Then check the data folder for Afp file adapter.
                // Path of data folder.
                string dataPath = Path.Combine(neoRoot, "Data");
                // Each level is checked only if its parent check succeeded, so a failed parent
                // stops its subfolders from being checked.
                if (common.CheckFolder(dataPath, string.Empty, ref message))
                {
                    // Check the data folder for Afp file adapter.
                    if (common.CheckFolder(Path.Combine(dataPath, "Afp"), string.Empty, ref message))
                    {
                        // Third check in the data folder for Afp file adapter.
                        common.CheckFolder(Path.Combine(Path.Combine(dataPath, "Afp"), "Status"), string.Empty, ref message);
                    }
                }

                // Then check the temp folder.
                string tempPath = Path.Combine(neoRoot, "Temp");
                // The temp branch runs even when the data branch failed, since its check does not
                // depend on the result of the data checks.
                if (common.CheckFolder(tempPath, string.Empty, ref message))
                {
                    // Third check in the temp folder.
                    common.CheckFolder(Path.Combine(tempPath, "Zip"), string.Empty, ref message);
                }
            }
            catch (Exception caught)
            {
                // Write debug logging.
                Logging.DebugException(caught);

                // Rethrows for next flow.
                throw caught;
            }
        }

        /// <summary>
        /// Remove expired data.
        /// </summary>
        public static void RemoveExpiredData()
        {
            // Write logging.
            Logging.DebugBegan();

            // Period to preserve logging.
            double period = StaticData.GetLogStoragePeriod();

            // Expire at.
            DateTime expiration = DateTime.Now.AddDays(-period);

            // The expiration is the current local time minus the configured number of days, so a
            // period of 30 drops anything older than 30 days before now.
            try
            {
                // Remove expired transferring file log.
                DirectoryInfo dInfo = new DirectoryInfo(string.Format(@"{0}\{1}\{2}", Common.GetNeoRoot(), "Data", "JX"));
                if (dInfo.Exists)
                {
                    FileInfo[] files = dInfo.GetFiles();
                    if (files.Count() > 0)
                    {
                        // Received information.
                        ReceiveInformation information = new ReceiveInformation("JX");

                        // Path.
                        string path = string.Empty;

                        // For each group file.
                        foreach (FileInfo fInfo in files)
                        {
                            // A failure on one log file is swallowed so the remaining files are
                            // still arranged.
                            try
                            {
                                // File path.
                                path = Path.GetFileNameWithoutExtension(fInfo.FullName);

                                // Read.
                                information.Read(path);

                                // Arrange.
                                information.Arrange(expiration);

                                // Write.
                                information.Write(path);
                            }
                            catch (Exception)
                            {
                                // NOP;
                            }
                        }
                    }
                }
            }
            catch (Exception caught)
            {
                // Rethrows for next flow.
                throw caught;
            }

            // Afp cleanup runs only after the JX log pass finished without an exception escaping.
            try
            {
                // Remove in Afp Folder.
                DirectoryInfo afpInfo = new DirectoryInfo(string.Format(@"{0}\{1}\{2}", Common.GetNeoRoot(), "Data", "Afp"));
                if (afpInfo.Exists)
                {
                    removeFiles(afpInfo, expiration);
                }
            }
            catch (Exception caught)
            {
                // Rethrows for next flow.
                throw caught;
            }

            // The JX folder's files are deleted only after their logs were arranged above, so log
            // entries are trimmed before the data they describe is removed.
            try
            {
                // Remove in JX Folder.
                DirectoryInfo dataInfo = new DirectoryInfo(string.Format(@"{0}\{1}\{2}", Common.GetNeoRoot(), "Data", "JX"));
                if (dataInfo.Exists)
                {
                    removeFiles(dataInfo, expiration);
                }
            }
            catch (Exception caught)
            {
                // Rethrows for next flow.
                throw caught;
            }
        }
    }
}
