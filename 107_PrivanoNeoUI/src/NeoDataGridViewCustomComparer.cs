/*
 * Sorts DataGridView rows by the text of one named column and uses a second column to break ties.
 * The result is flipped for descending order. The sign is kept in a static field, so each new
 * comparer sets the direction for every existing instance.
 */
using System;
using System.Collections;
using System.Windows.Forms;


namespace Privano.Neo.UI
{
    public class NeoDataGridViewCustomComparer : IComparer
    {
        /// <summary>
        /// 첫번째 정렬 요소
        /// </summary>
        private string _FirstOrderBy = string.Empty;
        /// <summary>
        /// 두번재 정렬 요소
        /// </summary>
        private string _SecondOrderBy = string.Empty;
        /// <summary>
        /// SortOrder 변경 속성
        /// </summary>
        static int _SortOrder = 1;
        
        /// <summary>
        /// SortOrder.None leaves the shared sign as the last constructed comparer set it, or
        /// ascending (1) if no comparer has set it yet.
        /// </summary>
        public NeoDataGridViewCustomComparer(SortOrder sortOrder, string firstOrderby, string secondOrderby)
        {
            Logging.DebugBegan();

            try
            {
                _FirstOrderBy = firstOrderby;
                _SecondOrderBy = secondOrderby;

                //-- _Compare를 이용해서 오름차순일지 내림차순일지 판단하면 된다.
                //--
                if (sortOrder == SortOrder.Descending)
                    _SortOrder = -1;
                else if (sortOrder == SortOrder.Ascending)
                    _SortOrder = 1;
            }
            catch (Exception ex)
            {
                Logging.DebugException(ex);
            }//-- :~)
        }

        /// <summary>
        /// Cell values are turned into strings first, so numbers compare as text: "10" sorts before
        /// "9". A null value becomes an empty string.
        /// </summary>
        public int Compare(object x, object y)
        {
            Logging.DebugBegan();

            int intResult = 0;

            try
            {
                //-- 비교 RowAPI에서 가져오기
                DataGridViewRow rdRow01 = (DataGridViewRow)x;
                DataGridViewRow rdRow02 = (DataGridViewRow)y;
                //--
                intResult = string.Compare(Convert.ToString(rdRow01.Cells[_FirstOrderBy].Value), Convert.ToString(rdRow02.Cells[_FirstOrderBy].Value));
                if (intResult == 0)
                {
                    intResult = string.Compare(Convert.ToString(rdRow01.Cells[_SecondOrderBy].Value), Convert.ToString(rdRow02.Cells[_SecondOrderBy].Value));
                }
            }
            catch (Exception ex)
            {
                // A failed row cast or an unknown column name ends here with 0, so the pair is
                // treated as equal.
                Logging.DebugException(ex);
            }//-- :~)

            // For example, "a" against "b" gives a negative value. With Descending this becomes
            // positive, which places "b" first.
            return intResult * _SortOrder;
        }
    }
}
