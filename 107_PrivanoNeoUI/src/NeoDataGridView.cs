/*
 * Extends the grid so callers can reach its protected vertical scroll bar and keep a separate
 * width value for column-width calculations.
 */
using System.ComponentModel;
using System.Windows.Forms;

namespace Privano.Neo.UI
{
    /// <summary>
    /// 一覧のグリッド（082 / 104 が使う）。
    /// 列幅の計算で縦スクロールバーの表示と幅を見るため、それを外へ見せます。
    /// </summary>
    public class NeoDataGridView : DataGridView
    {
        /// <summary>
        /// Holds only what callers assign; nothing here reads it from the scroll bar.
        /// </summary>
        private int _VerticalSchroolBarWidth;

        /// <summary>縦スクロールバー。</summary>
        [Browsable(false)]
        public ScrollBar VerticalSchroolBar
        {
            get { return this.VerticalScrollBar; }
        }

        /// <summary>列幅の計算で差し引く縦スクロールバーの幅。</summary>
        public int VerticalSchroolBarWidth
        {
            get { return _VerticalSchroolBarWidth; }
            set { _VerticalSchroolBarWidth = value; }
        }
    }
}
