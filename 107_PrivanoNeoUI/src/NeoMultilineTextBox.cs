/*
 * A text box that is set to multiline when it is built and adds Ctrl+A to select all of its text.
 */
using System.Windows.Forms;

using Privano.Neo;

namespace Privano.Neo.UI
{
    /// <summary>
    /// Multiline이 설정되어 있는 TextBox 구현
    /// </summary>
    public class NeoMultilineTextBox : TextBox 
    {
        //-- CTOR
        public NeoMultilineTextBox()
        {
            this.Multiline  = true;
            // AutoSize is switched off so that the height set in layout is kept.
            this.AutoSize   = false;
        }

        //-- 외부 처리
        protected override void OnPaint(PaintEventArgs pe)
        {
            base.OnPaint(pe);
        }
        protected override void OnKeyDown(KeyEventArgs e)
        {
            // The base runs first, so KeyDown handlers see the key before the selection changes.
            base.OnKeyDown(e);

            //-- Ctrl+A ==> SelectAll 구현 :) 
            //--
            Keys keysAPI = e.KeyCode;
            switch (keysAPI)
            {
                case Keys.A:
                    // Only A with Ctrl held selects all text.
                    if (e.Control)
                    {
                        this.SelectAll();
                    }
                    break;
            }
        }
    }
}
