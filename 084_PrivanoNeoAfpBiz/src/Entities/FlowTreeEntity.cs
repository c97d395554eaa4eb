/*
 * Wraps a DataSet holding the flow tree's inline list and reads its cells by row index. The
 * constructor takes one sorted snapshot of every row in the "TreeNodeInlineList" table. Each row
 * getter indexes into that snapshot and reads a column by the enum member's name. The text getters
 * return the raw cell text. The numeric getters parse that text and fall back to 0. Count reads
 * the table's own row count rather than the snapshot's length. The GetIndexOf, GetUserOf,
 * GetFileOf and GetWatchOf methods ignore the DataSet and parse numbers from the Statements
 * resources.
 */
using System.Data;
using Privano.Neo.Base.BusinessLogics.Entities;

namespace Privano.Neo.Afp.Biz.Entities
{
    /// <summary>
    /// Represents the flow tree definition as a data and method collection.
    /// </summary>
    public class FlowTreeEntity : Entity
    {
        /// <summary>
        /// Holds the rows in sorted order, filled once in the constructor. Every row argument below
        /// is an index into this array, not a position in the table.
        /// </summary>
        private DataRow[] _rows;

        /// <summary>
        /// Sorts the inline list rows of the specified DataSet.
        /// </summary>
        /// <param name="ds">The DataSet object containing the tree node inline list.</param>
        public FlowTreeEntity(DataSet ds)
            : base(ds)
        {
            // The filter "TRUE" always evaluates to true, so Select keeps every row.
            var filter = "TRUE";
            // Formatting an enum value yields its name, so this produces "UserType, User, Order,
            // Name, LaunchingType, LauncherName". Each key sorts ascending, in the order listed.
            var sort = string.Format("{0}, {1}, {2}, {3}, {4}, {5}", InlineListColumns.UserType, InlineListColumns.User,
                InlineListColumns.Order, InlineListColumns.Name, InlineListColumns.LaunchingType, InlineListColumns.LauncherName);
            // The DataSet must contain "TreeNodeInlineList". Looking up a missing table name
            // returns null, and this call then throws.
            _rows = ds.Tables["TreeNodeInlineList"].Select(filter, sort);
        }

        /// <summary>
        /// int.TryParse sets value to 0 on failure, so empty, null or non-integer text all give 0.
        /// For example, "12" gives 12, while "" and "1.5" both give 0.
        /// </summary>
        private int getIntCol(int row, InlineListColumns column)
        {
            int value = 0;
            int.TryParse(this.getStringCol(row, column), out value);
            return value;
        }

        /// <summary>
        /// column.ToString() gives the member name, e.g. LaunchingType becomes "LaunchingType". A
        /// DBNull cell becomes "". A row outside the snapshot throws IndexOutOfRangeException.
        /// </summary>
        private string getStringCol(int row, InlineListColumns column)
        {
            return _rows[row][column.ToString()].ToString();
        }

        /// <summary>
        /// Returns the count
        /// </summary>
        /// <returns>The count.</returns>
        public int Count()
        {
            // Counts the rows of the live table through baseData, not _rows. This matches the
            // snapshot only while no rows are added to or removed from the table after
            // construction.
            return ((DataSet)(object)baseData).Tables["TreeNodeInlineList"].Rows.Count;
        }

        /// <summary>
        /// Gets the order of the specified row.
        /// </summary>
        /// <param name="row">An integer indicating the row.</param>
        public int GetOrder(int row)
        {
            // Order is stored as text and parsed, so a blank or non-numeric cell reads as 0.
            return this.getIntCol(row, InlineListColumns.Order);
        }

        public int GetUserType(int row)
        {
            return this.getIntCol(row, InlineListColumns.UserType);
        }

        public string GetUser(int row)
        {
            return this.getStringCol(row, InlineListColumns.User);
        }

        public int GetFileType(int row)
        {
            return this.getIntCol(row, InlineListColumns.FileType);
        }

        public string GetFile(int row)
        {
            return this.getStringCol(row, InlineListColumns.File);
        }

        public string GetName(int row)
        {
            return this.getStringCol(row, InlineListColumns.Name);
        }

        public string GetText(int row)
        {
            return this.getStringCol(row, InlineListColumns.Text);
        }

        public int GetLauncherType(int row)
        {
            // Reads the column named LaunchingType; the method name differs from the column name.
            return this.getIntCol(row, InlineListColumns.LaunchingType);
        }

        public string GetLauncherName(int row)
        {
            return this.getStringCol(row, InlineListColumns.LauncherName);
        }

        public string GetComment(int row)
        {
            return this.getStringCol(row, InlineListColumns.Comment);
        }

        public string GetProtocol(int row)
        {
            return this.getStringCol(row, InlineListColumns.Protocol);
        }

        public int GetIndexOfJxcUser()
        {
            // The value comes from a resource string, not from the row data, so it is the same for
            // every instance. The same holds for every getter from here to the end of the class.
            return Common.TryParseInt(Privano.Neo.Afp.Biz.Resources.Statements.IndexOfJxcUser);
        }

        public int GetIndexOfJxcSend()
        {
            return Common.TryParseInt(Privano.Neo.Afp.Biz.Resources.Statements.IndexOfJxcSend);
        }

        public int GetIndexOfJxcSendError()
        {
            return Common.TryParseInt(Privano.Neo.Afp.Biz.Resources.Statements.IndexOfJxcSendError);
        }

        public int GetIndexOfJxcReceive()
        {
            return Common.TryParseInt(Privano.Neo.Afp.Biz.Resources.Statements.IndexOfJxcReceive);
        }

        public int GetIndexOfJxcReceiveError()
        {
            return Common.TryParseInt(Privano.Neo.Afp.Biz.Resources.Statements.IndexOfJxcReceiveError);
        }

        public int GetIndexOfJxcBox()
        {
            return Common.TryParseInt(Privano.Neo.Afp.Biz.Resources.Statements.IndexOfJxcBox);
        }

        public int GetIndexOfJxcBoxError()
        {
            return Common.TryParseInt(Privano.Neo.Afp.Biz.Resources.Statements.IndexOfJxcBoxError);
        }

        public int GetIndexOfZgnUser()
        {
            return Common.TryParseInt(Privano.Neo.Afp.Biz.Resources.Statements.IndexOfZgnUser);
        }

        public int GetIndexOfZgnSend()
        {
            return Common.TryParseInt(Privano.Neo.Afp.Biz.Resources.Statements.IndexOfZgnSend);
        }

        public int GetIndexOfZgnSendError()
        {
            return Common.TryParseInt(Privano.Neo.Afp.Biz.Resources.Statements.IndexOfZgnSendError);
        }

        public int GetIndexOfZgnReceive()
        {
            return Common.TryParseInt(Privano.Neo.Afp.Biz.Resources.Statements.IndexOfZgnReceive);
        }

        public int GetIndexOfZgnReceiveError()
        {
            return Common.TryParseInt(Privano.Neo.Afp.Biz.Resources.Statements.IndexOfZgnReceiveError);
        }

        /// <summary>
        /// Reads the IndexOfNoUser resource.
        /// </summary>
        public int GetUserOfNoUser()
        {
            return Common.TryParseInt(Privano.Neo.Afp.Biz.Resources.Statements.IndexOfNoUser);
        }

        public int GetFileOfNoFile()
        {
            return Common.TryParseInt(Privano.Neo.Afp.Biz.Resources.Statements.IndexOfNoFile);
        }

        public int GetFileOfNoFileError()
        {
            return Common.TryParseInt(Privano.Neo.Afp.Biz.Resources.Statements.IndexOfNoFileError);
        }

        /// <summary>
        /// Reads IndexOfSchedule; GetWatchOfWatch below reads IndexOfFileWatch.
        /// </summary>
        public int GetWatchOfSchedule()
        {
            return Common.TryParseInt(Privano.Neo.Afp.Biz.Resources.Statements.IndexOfSchedule);
        }

        public int GetWatchOfWatch()
        {
            return Common.TryParseInt(Privano.Neo.Afp.Biz.Resources.Statements.IndexOfFileWatch);
        }
    }
}
