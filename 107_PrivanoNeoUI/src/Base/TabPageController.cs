/*
 * Hides and restores tab pages by removing them from the TabControl and inserting them again,
 * using the page order captured at construction.
 */
using System.Collections.Generic;
using System.Windows.Forms;

namespace Privano.Neo.UI
{
    /// <summary>
    /// タブページを隠す・戻す（TabControl にはページごとの Visible が無いため）。096 / 104 が使う。
    /// 番号は作成時のページの並びで数え、戻すときも元の並びの位置に入れます。
    /// </summary>
    public class TabPageController
    {
        private readonly TabControl _tabControl;
        private readonly List<TabPage> _pages;

        public TabPageController(TabControl tabControl)
        {
            _tabControl = tabControl;
            _pages = new List<TabPage>();
            foreach (TabPage page in tabControl.TabPages) _pages.Add(page);
        }

        public void ChangeTabPageVisible(int index, bool visible)
        {
            // Indexes outside the captured pages, and requests that match the current state, do
            // nothing.
            if (index < 0 || index >= _pages.Count) return;
            TabPage page = _pages[index];
            bool shown = _tabControl.TabPages.Contains(page);
            if (visible == shown) return;
            if (!visible)
            {
                _tabControl.TabPages.Remove(page);
                return;
            }
            int position = 0;
            // The insert position counts the earlier pages still shown: with A and C of pages A,
            // B, C hidden, showing C counts only B and inserts at 1, giving B, C.
            for (int i = 0; i < index; i++)
                if (_tabControl.TabPages.Contains(_pages[i])) position++;
            _tabControl.TabPages.Insert(position, page);
        }
    }
}
