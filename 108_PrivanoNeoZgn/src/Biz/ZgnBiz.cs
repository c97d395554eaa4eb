/*
 * Turns an element name from the User, Send or Receive settings into a control name, and opens
 * embedded resource streams. CreateControlName checks comma-separated name lists from
 * Resources.Index in a fixed order for each setting type. It delegates each check to
 * searchControlName, and the first list that contains the name decides the prefix.
 * GetStreamFromNamespaceResources looks up a resource under the Privano.Neo.Zgn.Resources
 * namespace in the assembly of whichever method called it.
 */
using System;
using System.IO;
using System.Reflection;
using System.Diagnostics;

namespace Privano.Neo.Zgn.Biz
{
    public class ZgnBiz
    {
        public enum SettingType
        {
            User,Send,Receive
        }
        public enum ControlPrefixType
        {
            lbl,
            txt,
            nxt,
            pnl
        }

        /// <summary>
        /// config.ini(User,Send,Receive)の値から対応するコントロール名を抽出する。
        /// </summary>
        /// <param name="eleNames"></param>
        /// <param name="elementName"></param>
        /// <param name="prefixType"></param>
        /// <returns></returns>
        private static string searchControlName(string[] eleNames,string elementName,ControlPrefixType prefixType)
        {
            Logging.DebugBegan();
            // An empty result means no match, and CreateControlName relies on that to move on to
            // its next list.
            string rtn=string.Empty;
            foreach(string v in eleNames)
            {
                // The comparison is exact and case-sensitive, and Split(',') leaves spaces in
                // place, so a list entry of " Name" would not match "Name".
                if(v.Equals(elementName))
                {
                    // For example, prefix txt and element Name give "txtName"; the loop stops at
                    // the first match, so duplicates in a list do not repeat the text.
                    rtn += string.Format("{0}{1}", prefixType.ToString(), elementName);
                    break;
                }
            }
            return rtn;
        }

        /// <summary>
        /// 与えられた規則からコントロール名を作成する
        /// </summary>
        /// <param name="elementName"></param>
        /// <param name="settingType"></param>
        /// <returns></returns>
        public static string CreateControlName(string elementName,SettingType settingType)
        {
            Logging.DebugBegan();
            string rtn=string.Empty;
            // The first list holding the name wins, so a name in both the txt and nxt lists always
            // becomes txt; a name in no list returns an empty string.
            switch(settingType)
            {
                // User settings are checked only against the txt list and then the nxt list.
                case SettingType.User:
                        {//Textbox
                            rtn=searchControlName(Resources.Index.PrefixUserTxt.Split(','),elementName,ControlPrefixType.txt);
                            
                            if(string.IsNullOrEmpty(rtn))
                                {//NumericUpDown
                                    rtn = searchControlName(Resources.Index.PrefixUserNxt.Split(','),elementName,ControlPrefixType.nxt);
                                }
                        }
                        break;
                // Send settings are checked in the order txt, pnl, lbl, nxt, and each later check
                // runs only while the result is still empty.
                case SettingType.Send:
                        {//Textbox
                            rtn=searchControlName(Resources.Index.PrefixSendTxt.Split(','),elementName,ControlPrefixType.txt);
                            
                            if(string.IsNullOrEmpty(rtn))
                                {//Panel
                                    rtn = searchControlName(Resources.Index.PrefixSendPnl.Split(','),elementName,ControlPrefixType.pnl);
                                }
                            
                            if(string.IsNullOrEmpty(rtn))
                                {//CheckBox
                                    rtn = searchControlName(Resources.Index.PrefixSendLbl.Split(','),elementName,ControlPrefixType.lbl);
                                }
                            if(string.IsNullOrEmpty(rtn))
                                {//NumericUpDown
                                    rtn = searchControlName(Resources.Index.PrefixSendNxt.Split(','),elementName,ControlPrefixType.nxt);
                                }
                        }
                        break;
                // Receive settings use the same order as Send, but with the Receive lists from
                // Resources.Index.
                case SettingType.Receive:
                        {//Textbox
                            rtn=searchControlName(Resources.Index.PrefixReceiveTxt.Split(','),elementName,ControlPrefixType.txt);
                            
                            if(string.IsNullOrEmpty(rtn))
                                {//Panel
                                    rtn = searchControlName(Resources.Index.PrefixReceivePnl.Split(','),elementName,ControlPrefixType.pnl);
                                }
                            
                            if(string.IsNullOrEmpty(rtn))
                                {//CheckBox
                                    rtn = searchControlName(Resources.Index.PrefixReceiveLbl.Split(','),elementName,ControlPrefixType.lbl);
                                }
                            if(string.IsNullOrEmpty(rtn))
                                {//NumericUpDown
                                    rtn = searchControlName(Resources.Index.PrefixReceiveNxt.Split(','),elementName,ControlPrefixType.nxt);
                                }
                        }
                        break;
            }
            return rtn;
        }

        /// <summary>
        /// Assembly内リソースの取得
        /// </summary>
        /// <param name="resourceName"></param>
        /// <returns></returns>
        public static Stream GetStreamFromNamespaceResources(string resourceName)
        {
            // Frame 1 is the method that called this one, so the resource is read from the
            // assembly declaring that caller's type, not necessarily this assembly.
            Assembly asm = new StackTrace().GetFrame(1).GetMethod().DeclaringType.Assembly;
            // A resourceName of "config.ini" is requested as
            // "Privano.Neo.Zgn.Resources.config.ini"; GetManifestResourceStream returns null when
            // no resource has that name.
            return asm.GetManifestResourceStream(string.Format("Privano.Neo.Zgn.Resources.{0}",resourceName));
        }
    }
}
