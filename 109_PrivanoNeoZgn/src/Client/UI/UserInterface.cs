/*
 * Defines the screen callbacks the transfer flow drives, through a base class and a console
 * version. The base class does nothing except answer 'wait' to Confirm and sleep one second. The
 * flow passes in two delegates: Quit, to stop the run, and Free, which a ShowResult implementation
 * calls once the result is shown. ConsoleInterface calls Quit on Ctrl+C and Free after printing.
 */
using System;
using System.Threading;
using System.Xml.Linq;
using Privano.Neo.Base.Presentation;

namespace Privano.Neo.Zgn.Client.UI
{
    /// <summary>
    /// 転送の画面の基底（Flow と GraphicInterface が使う）。
    /// 画面を持たない既定の振る舞い：確認は「待つ」、結果は何も出しません。中止・後始末は Flow に返します。
    /// </summary>
    public class UserInterface
    {
        protected QuitFromUserInterface Quit { get; private set; }
        protected FreeAtUserInterface Free { get; private set; }

        public UserInterface(QuitFromUserInterface quit, FreeAtUserInterface free)
        {
            Quit = quit;
            Free = free;
        }

        /// <summary>別の転送が実行中のとき、終わるのを待つかを確かめます。</summary>
        public virtual Boolean Confirm() { return true; }
        /// <summary>待っている間の表示を始めます。</summary>
        public virtual void Wait() { }
        public virtual void StopToWait() { }
        /// <summary>転送中の表示を始めます。</summary>
        public virtual void Run() { }
        public virtual void StopToRun() { }
        /// <summary>結果を示します。</summary>
        public virtual void ShowResult(ResultTypeValues value, Int32 exitCode) { }
        public virtual void DoEvent() { }
        /// <summary>待つ間の一休み（約 1 秒）。</summary>
        public virtual void Sleep() { Thread.Sleep(1000); }

        protected XElement getLastExec() { return Residence.LastExec; }
        protected XElement getLastLog() { return Residence.LastLog; }
    }

    /// <summary>コマンド行の画面：待つこと・結果を標準出力に書き、Ctrl+C で中止します。</summary>
    public class ConsoleInterface : UserInterface
    {
        public ConsoleInterface(QuitFromUserInterface quit, FreeAtUserInterface free)
            : base(quit, free)
        {
            // Ctrl+C の受け口はプロセスに一つ：プログラム（既定の AppDomain）でだけ付けます（降ろされる AppDomain に残さない）。
            if (AppDomain.CurrentDomain.IsDefaultAppDomain())
                Console.CancelKeyPress += (sender, e) =>
                {
                    // Cancelling the event keeps the process alive, so Quit can stop the transfer
                    // in order instead of the process ending at once.
                    e.Cancel = true;
                    if (Quit != null) Quit();
                };
        }

        public override void Wait()
        {
            Console.WriteLine("別の全銀通信の終了を待っています（中止は Ctrl+C）。実行中：{0}", Exclusive.RunningId);
        }

        public override void ShowResult(ResultTypeValues value, Int32 exitCode)
        {
            XElement exec = getLastExec();
            // Message exists whenever LastExec is set, because Residence always builds it; before
            // any execution record, only an empty string follows the code.
            Console.WriteLine("{0}: {1} {2}", value, exitCode, exec == null ? string.Empty : exec.Element("Message").Value);
            if (value == ResultTypeValues.Failure)
            {
                XElement log = getLastLog();
                // On failure, the last operation log's message and guidance are printed after the
                // execution line.
                if (log != null) Console.WriteLine("{0} {1}", log.Element("Message").Value, log.Element("Guidance").Value);
            }
            // Free is called only after everything has been printed.
            if (Free != null) Free();
        }
    }
}
