// リスト連結用の表（SettingEntities が呼ぶ）。
// カンマ区切りの値を ListBox にバインドする DisplayMember / ValueMember の表に変換する。
namespace Privano.Neo.Schedule.Biz.Entities
{
    using System.Data;

    /// <summary>
    /// Turns a string array into a two-column table for list binding, one row per value, with the
    /// same text as display and value.
    /// </summary>
    public static class DataBinding
    {
        public enum ListColumns
        {
            DisplayMember,
            ValueMember
        }

        public static DataTable getListBindingData(string[] values)
        {
            DataTable dt = new DataTable();
            // Column names are the enum names, so renaming a ListColumns member renames the column
            // that bound controls look up.
            dt.Columns.Add(ListColumns.DisplayMember.ToString(), typeof(string));
            dt.Columns.Add(ListColumns.ValueMember.ToString(), typeof(string));
            foreach (string value in values)
            {
                dt.Rows.Add(value, value);
            }
            return dt;
        }
    }
}
