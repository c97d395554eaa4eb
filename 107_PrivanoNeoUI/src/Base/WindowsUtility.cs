/*
 * Connects forms to the help file in the folder Common.GetNeoRoot returns, and brings forms to the
 * front. SetHelp and ShowHelp both parse the index stream with readIndex into a name-to-topic
 * dictionary; SetHelp registers F1 topics on matching controls, while ShowHelp opens the topic for
 * one control at once.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;

namespace Privano.Neo.Base.Presentation
{
    /// <summary>
    /// 画面の補助。
    /// ヘルプ索引は各部の埋め込みリソース（1行に「コントロール名=トピック」、# で始まる行は注記）で、
    /// ヘルプファイルは設置フォルダの NeoHelp.chm です。
    /// </summary>
    public static class WindowsUtility
    {
        private const string HELP_FILE = "NeoHelp.chm";

        /// <summary>索引の各コントロールに F1 のヘルプトピックを付けます。索引が無ければ何もしません。</summary>
        public static void SetHelp(Form form, Stream stream, HelpProvider helpProvider)
        {
            if (form == null || stream == null || helpProvider == null) return;
            helpProvider.HelpNamespace = Path.Combine(Common.GetNeoRoot(), HELP_FILE);
            foreach (KeyValuePair<string, string> entry in readIndex(stream))
            {
                // An index key equal to the form's own name targets the form; other keys are
                // searched among all descendants and the first match is used.
                Control control = entry.Key == form.Name ? form : form.Controls.Find(entry.Key, true).FirstOrDefault();
                if (control == null) continue;
                helpProvider.SetHelpNavigator(control, HelpNavigator.Topic);
                helpProvider.SetHelpKeyword(control, entry.Value);
                helpProvider.SetShowHelp(control, true);
            }
        }

        /// <summary>索引にあるコントロールのヘルプトピックを開きます。</summary>
        public static void ShowHelp(Form form, Control control, Stream stream, HelpProvider helpProvider)
        {
            if (control == null || stream == null || helpProvider == null) return;
            string topic;
            // A control with no index entry opens nothing.
            if (readIndex(stream).TryGetValue(control.Name, out topic))
                Help.ShowHelp(form, Path.Combine(Common.GetNeoRoot(), HELP_FILE), HelpNavigator.Topic, topic);
        }

        /// <summary>画面を前面に出します（最小化されていれば元に戻します）。</summary>
        public static void Activate(Form form)
        {
            if (form == null || form.IsDisposed) return;
            if (form.WindowState == FormWindowState.Minimized) form.WindowState = FormWindowState.Normal;
            bool topMost = form.TopMost;
            form.TopMost = true;
            // Switching TopMost on and back raises the window above others while leaving its own
            // setting as it was.
            form.TopMost = topMost;
            form.Activate();
        }

        private static Dictionary<string, string> readIndex(Stream stream)
        {
            var index = new Dictionary<string, string>();
            // UTF-8 is the default but a byte order mark overrides it; reading starts at the
            // stream's current position and the stream is left open for the caller.
            using (StreamReader reader = new StreamReader(stream, System.Text.Encoding.UTF8, true, 1024, true))
            {
                string line;
                while ((line = reader.ReadLine()) != null)
                {
                    line = line.Trim();
                    int eq = line.IndexOf('=');
                    if (line.Length == 0 || line.StartsWith("#") || eq <= 0) continue;
                    // Blank lines, comment lines and lines whose first '=' is missing or first are
                    // skipped; key and topic are trimmed, so " btnOK = ok_topic " maps btnOK to
                    // ok_topic, and a repeated key keeps its last topic.
                    index[line.Substring(0, eq).Trim()] = line.Substring(eq + 1).Trim();
                }
            }
            return index;
        }
    }
}
