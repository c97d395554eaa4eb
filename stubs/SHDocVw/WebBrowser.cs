// SHDocVw / AxSHDocVw の代替 (stand-in for the interop assemblies of the Internet Explorer WebBrowser ActiveX,
// shdocvw.dll). 080_ITXP のブラウザービュー (ClsITX032 / ClsITX033) が呼ぶ分だけ。ページを描く表示エンジンは無く、
// コントロールは開いたアドレスを文字で示す。戻る / 進むは自分の履歴をたどり、ExecWB の拡大縮小は文字の大きさ、
// 印刷とプレビューは何もしない。
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;

namespace SHDocVw
{
    public enum OLECMDID
    {
        OLECMDID_PRINT = 6,
        OLECMDID_PRINTPREVIEW = 7,
        OLECMDID_ZOOM = 19,
    }

    public enum OLECMDEXECOPT
    {
        OLECMDEXECOPT_DODEFAULT = 0,
        OLECMDEXECOPT_PROMPTUSER = 1,
        OLECMDEXECOPT_DONTPROMPTUSER = 2,
        OLECMDEXECOPT_SHOWHELP = 3,
    }
}

namespace AxSHDocVw
{
    public class AxWebBrowser : Control, ISupportInitialize
    {
        private readonly List<string> history = new List<string>();
        private int current = -1;

        public AxWebBrowser()
        {
            BackColor = Color.White;
        }

        public ContainerControl ContainingControl { get; set; }

        public AxHost.State OcxState { get; set; }

        public void BeginInit() { }

        public void EndInit() { }

        public void Navigate(string URL)
        {
            // 先の履歴は捨てて、新しいアドレスを今のページにする
            if (current + 1 < history.Count) history.RemoveRange(current + 1, history.Count - current - 1);
            history.Add(URL ?? "");
            current = history.Count - 1;
            Show(current);
        }

        public void GoBack()
        {
            if (current <= 0) throw new InvalidOperationException("No previous page in the history.");
            Show(--current);
        }

        public void GoForward()
        {
            if (current + 1 >= history.Count) throw new InvalidOperationException("No next page in the history.");
            Show(++current);
        }

        public void Stop() { }

        public void Refresh2()
        {
            if (current >= 0) Show(current);
        }

        /// <summary>
        /// Leaves pvaOut and cmdexecopt untouched, where the control, given OLECMDID_ZOOM with no
        /// input, returns the current zoom level in pvaOut.
        /// </summary>
        public void ExecWB(SHDocVw.OLECMDID cmdID, SHDocVw.OLECMDEXECOPT cmdexecopt, ref object pvaIn, ref object pvaOut)
        {
            // 拡大縮小 0 (最小) ～ 4 (最大)
            if (cmdID == SHDocVw.OLECMDID.OLECMDID_ZOOM && pvaIn != null)
                Font = new Font(Font.FontFamily, 7f + 2f * Math.Max(0, Math.Min(4, Convert.ToInt32(pvaIn))));
        }

        private void Show(int index)
        {
            Text = history[index];
            Invalidate();
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, ForeColor, TextFormatFlags.WordBreak);
        }
    }
}
