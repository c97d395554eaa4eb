using System;
using System.Windows.Forms;
using System.Security.Permissions;

namespace Privano.Neo.UI
{
    /// <summary>
    /// One block of a segmented key. Sibling boxes under the same Parent are linked by
    /// NeoThisIndex, running from 0 to NeoMaximumIndex.
    /// </summary>
    public class NeoLicenseTextBox : TextBox
    {
        #region 상수 선언부
        private const int WM_PASTE = 0x302;//-- 0x300 + 2
        private const int KEY_LENGTH = 4;
        #endregion

        #region 전역변수 선언부
        private int _NeoMinimumIndex;       //현재 시작 번호
        private int _NeoMaximumIndex;       //현재 제일 마지막번호
        private int _NeoThisIndex;          //해당 입력필드의 번호 
        #endregion

        public int NeoMinimumIndex
        {
            get { return _NeoMinimumIndex; }
            set { _NeoMinimumIndex = value; }
        }
        public int NeoMaximumIndex
        {
            get { return _NeoMaximumIndex; }
            set { _NeoMaximumIndex = value; }
        }
        public int NeoThisIndex
        {
            get { return _NeoThisIndex; }
            set { _NeoThisIndex = value; }
        }

        /// <summary>
        /// MaxLength is the block size of four. Disabling the IME keeps input to plain characters,
        /// one per keystroke.
        /// </summary>
        public NeoLicenseTextBox()
        {
			//-- Text Box라서 설정
			//
            this.MaxLength    = KEY_LENGTH;
			this.ImeMode      = ImeMode.Disable;
		}

		protected override void OnPaint(PaintEventArgs pe)
		{
			base.OnPaint(pe);
		}

		protected override void OnTextChanged(EventArgs e)
		{
			string strTemp = this.Text.Trim();

            //-- 마지막번호가 아니고, 입력된 글자수가 4글자면 다음 바로 다음 텍스틀 박스로 자동 커서 이동
            if (_NeoThisIndex < _NeoMaximumIndex && strTemp.Length == KEY_LENGTH)
            {
                foreach (Control ctlAPI in Parent.Controls)
                {
                    if (ctlAPI is NeoLicenseTextBox)
                    {
                        // If no sibling has the next index, nothing gains focus and the cursor
                        // stays in this box.
                        if (((NeoLicenseTextBox)ctlAPI).NeoThisIndex == (_NeoThisIndex + 1))
                            ctlAPI.Focus();
                    }
                }
            }//-- :~)

            base.OnTextChanged(e);
		}

        [PermissionSet(SecurityAction.Demand, Name = "FullTrust")]
        protected override void WndProc(ref Message m)
        {
            base.WndProc(ref m);
        }
        private void pasteClipbord()
        {
			//-- 붙여 넣을 텍스틀 가져오기, 보드에서 가져옴
			//
			//-- clip 보드에 Text가 붙여 졌다면
			IDataObject idoAPI = Clipboard.GetDataObject();     
			if (idoAPI.GetDataPresent(DataFormats.Text))        
			{
				//-- Text만 붙여넣기
				string strCbText = (string)idoAPI.GetData(DataFormats.Text);

				//--우리가 가져오려는 갯수가 있다면, _NeoMaximumIndex, 4자리 코드 Length 4 + '-'Length 1 * _NeoMaximumIndex
				if (strCbText.Length == ((KEY_LENGTH * (_NeoMaximumIndex + 1)) + (_NeoMaximumIndex)))
				{
					//-- 클립보드에서 가져온 String을 -(하이픈)을 기준으로 잘라서 각 입력필드에 넣기
					int intSubIndex = 0;
					for(int i = 0; i <= _NeoMaximumIndex; ++i)
					{
						foreach (Control ctlAPI in Parent.Controls)
						{
							if (ctlAPI is NeoLicenseTextBox)
							{
								NeoLicenseTextBox nsTxtBoxAPI = (NeoLicenseTextBox)ctlAPI;
								if(nsTxtBoxAPI.NeoThisIndex == i)
								{
									// Every step skips four characters plus one separator. The
									// separator character itself is never checked.
									nsTxtBoxAPI.Text = strCbText.Substring(intSubIndex, KEY_LENGTH);
									intSubIndex = intSubIndex + KEY_LENGTH + 1;//-- 4자리단위로 끊기
									break;
								}
							}
						}//-- :~) foreach
					}//-- :~) for
				}//-- :~) if
			}//-- :~) if
		}//-- :~) pasteCB

        /// <summary>
        /// .net Framework를 이용하여 특정 폼 내의 Control 변수명을 통해서 참조하기
        /// </summary>
        /// <param name="targetForm">타겟폼</param>
        /// <param name="targetControlName">타겟폼 내에서 조작할 컨트롤의 변수명</param>
        /// <returns>
        /// 참조의 결과로 돌아오는 값이며, 
        /// 폼 내에서 해당 Control 변수명이 존재하지 않으면 null을 반환하며,
        /// null이 아닌 object 타입의 무엇을 반환하며,
        /// .net Framework의 Type을 확인하여 실제 타입의 반환객체로 형변환 후 사용하면 된다.
        /// </returns>
        public static object FindControlByFieldName(Control targetForm, string targetControlName)
        {
            // DeclaredOnly looks only at fields declared on the runtime type itself, so a field
            // declared in a base form class returns null.
            System.Reflection.FieldInfo fi = targetForm.GetType().GetField(targetControlName, System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.Public | System.Reflection.BindingFlags.NonPublic | System.Reflection.BindingFlags.DeclaredOnly);
            if (fi == null) 
                return null;

            return fi.GetValue(targetForm);
        }
    }
}
