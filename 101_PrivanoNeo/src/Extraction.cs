/*
 * Collects log entries from daily XML log files into one document. A caller picks the operation or
 * execute log folder through the given Logging instance. getFiles picks the newest date-named
 * files up to today. Get loads each of those files, retrying on IO errors, and keeps only the Log
 * entries whose RelationID matches. Catenate then merges an operation result and an execute result
 * into one list sorted by LogDateTime.
 */
namespace Privano.Neo
{
    using System;
    using System.Collections.Generic;
    using System.IO;
    using System.Linq;
    using System.Xml.Linq;

    public class Extraction
    {
        /// <summary>
        /// Number of times each file load is tried before that file is skipped.
        /// </summary>
        protected const int retryMax = 10;
        protected const int retryInterval = 100;
        /// <summary>
        /// Element names shared by the log file layout and the documents built here.
        /// </summary>
        public const string ELE_OPERATION = "OperationLog";
        public const string ELE_EXECUTE = "ExecuteLog";
        public const string ELE_LOG = "Log";
        public const string ELE_LOG_DATETIME = "LogDateTime";
        public const string ELE_LOG_ID = "LogID";
        public const string ELE_STATUS = "Status";
        public const string ELE_MESSAGE = "Message";
        public const string ELE_GUIDANCE = "Guidance";
        public const string ELE_TRANSACTION = "Transaction";
        public const string ELE_RE_EXECUTE = "ReExecute";
        public const string ELE_SCHEDULE_DATETIME = "ScheduleDateTime";
        public const string ELE_EXTEND1 = "Extend1";
        public const string ELE_EXTEND2 = "Extend2";
        public const string ELE_RELATION = "RelationID";
        public const string ELE_STARTER = "Starter";
        public const string ATT_VERSION = "Version";
        public const string ATT_ATTRIBUTE = "Attribute";
        /// <summary>
        /// Supplies the log folders and the default relation ID; the parameterless constructor
        /// leaves it null.
        /// </summary>
        protected Logging logging;
        /// <summary>
        /// Number of newest files read when Get is called without a term.
        /// </summary>
        protected const int defaultTerm = 3;
        protected const string xmlVersion = "1.0";
        protected const string xmlEncoding = "UTF-8";

        /// <summary>
        /// ログファイルを取得する
        /// </summary>
        /// <param name="term">期間</param>
        /// <param name="path">パス</param>
        /// <returns>ファイル情報</returns>
        protected FileInfo[] getFiles(int term, string path)
        {
            Logging.DebugBegan();

            // File names are yyyyMMdd.xml, so comparing names as text compares dates; files dated
            // after today are dropped.
            string yesterday = string.Format("{0:yyyyMMdd}.xml", DateTime.Now);
            DirectoryInfo info = new DirectoryInfo(path);
            IEnumerable<FileInfo> files = info
                .GetFiles("????????.xml")
                .Where(c => c.Name.CompareTo(yesterday) <= 0)
                .OrderByDescending(c => c.Name);
            int count = term;
            // A term of 0 means every matching file; a term larger than the file count is cut down
            // to the count.
            if (term == 0)
            {
                count = files.Count();
            }
            else if (files.Count() < term)
            {
                count = files.Count();
            }
            // The array is newest first, e.g. term 3 over files 0601, 0602, 0603 and 0604 gives
            // 0604, 0603, 0602.
            FileInfo[] array = new FileInfo[count];
            for (int i = 0; i < count; i++)
            {
                array[i] = files.ElementAt(i);
            }

            return array;
        }

        /// <summary>
        /// ログ内容を取得する
        /// </summary>
        /// <param name="term">期間</param>
        /// <param name="rId">リレーションID</param>
        /// <param name="logType">ログタイプ</param>
        /// <returns>ログ</returns>
        public XDocument Get(int term, string rId, string logType)
        {
            XDocument document = new XDocument(new XDeclaration(xmlVersion, xmlEncoding, null));
            // The root is named after logType, so a later lookup of that element in each file must
            // use the same name.
            document.Add(new XElement(logType, new XAttribute(ATT_VERSION, Common.GetLogVersion())));

            string logPath = string.Empty;
            // A logType other than the two known names leaves logPath empty, so the application
            // path itself is searched.
            if (logType.Equals(ELE_OPERATION))
            {
                logPath = logging.OutputOperationLogFolder;
            }
            else if (logType.Equals(ELE_EXECUTE))
            {
                logPath = logging.OutputExecuteLogFolder;
            }

            string folder = Path.Combine(Common.GetInstance().ApplicationPath, logPath);
            FileInfo[] files = getFiles(term, folder);
            // Walks the newest-first array backwards, so entries are appended oldest file first.
            for (int i = files.Count() - 1; 0 <= i; i--)
            {
                // Each IOException leads to another attempt; after retryMax failures the file adds
                // nothing.
                for (int j = 0; j < retryMax; j++)
                {
                    try
                    {
                        XDocument log = XDocument.Load(files.ElementAt(i).FullName);
                        // Only Log entries whose RelationID text equals rId are copied into the
                        // result.
                        document.Root.Add(log.Element(logType).Elements(ELE_LOG).Where(c => c.Element(ELE_RELATION).Value.Equals(rId)));
                    }
                    catch (IOException exception)
                    {
                        Logging.DebugException(exception);
                        continue;
                    }
                    // Reached after a successful load, ending the retries for this file.
                    break;
                }
            }

            return document;
        }

        /// <summary>
        /// ログ内容を取得する
        /// </summary>
        /// <param name="rId">リレーションID</param>
        /// <param name="logType">ログタイプ</param>
        /// <returns>ログ</returns>
        public XDocument Get(string rId, string logType)
        {
            // Reads the newest defaultTerm files.
            return Get(defaultTerm, rId, logType);
        }

        /// <summary>
        /// ログ内容を取得する
        /// </summary>
        /// <param name="logType">ログタイプ</param>
        /// <returns>ログ</returns>
        public XDocument Get(string logType)
        {
            // Filters by the relation ID held by the Logging instance.
            return Get(logging.RelationID, logType);
        }

        /// <summary>
        /// ドキュメントを連結する
        /// </summary>
        /// <param name="operation">オペレーションログ</param>
        /// <param name="execute">エクゼキュートログ</param>
        /// <returns>ドキュメント</returns>
        public XDocument Catenate(XDocument operation, XDocument execute)
        {
            XDocument temp = new XDocument(new XDeclaration(xmlVersion, xmlEncoding, string.Empty));
            temp.Add(new XElement(ELE_LOG));
            // Each operation entry becomes an OperationLog element holding only its child
            // elements; its attributes are not copied.
            temp.Root.Add(operation.Root.Elements().Select(c => new XElement(ELE_OPERATION, c.Elements())));
            // Execute entries keep their Attribute attribute, if present, along with their
            // children.
            temp.Root.Add(execute.Root.Elements().Select(c => new XElement(ELE_EXECUTE, c.Attribute(ATT_ATTRIBUTE), c.Elements())));

            XDocument document = new XDocument(new XDeclaration(xmlVersion, xmlEncoding, null));
            document.Add(new XElement(ELE_LOG));
            // Sorting compares LogDateTime as text, so the result is in time order only if that
            // text sorts that way.
            document.Root.Add(temp.Root.Elements().OrderBy(c => c.Element(ELE_LOG_DATETIME).Value));
            return document;
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="instance">ロギング</param>
        public Extraction(Logging instance)
        {
            logging = instance;
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public Extraction() : this(null)
        {
        }
    }
}
