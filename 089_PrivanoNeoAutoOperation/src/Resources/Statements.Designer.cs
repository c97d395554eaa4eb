namespace Privano.Neo.AutoOperation.Resources {
    /// <summary>
    ///   常駐プログラムの文言と値（Statements.resx）。
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class Statements {
        private static global::System.Resources.ResourceManager resourceMan;

        internal Statements() {
        }

        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    resourceMan = new global::System.Resources.ResourceManager("Privano.Neo.AutoOperation.Resources.Statements", typeof(Statements).Assembly);
                }
                return resourceMan;
            }
        }

        internal static global::System.Globalization.CultureInfo Culture { get; set; }

        internal static string CloseReasonOfNone { get { return ResourceManager.GetString("CloseReasonOfNone", Culture); } }

        internal static string CloseReasonOfApplicationExitCall { get { return ResourceManager.GetString("CloseReasonOfApplicationExitCall", Culture); } }

        internal static string CloseReasonOfWindowsShutDown { get { return ResourceManager.GetString("CloseReasonOfWindowsShutDown", Culture); } }

        internal static string CloseReasonOfTaskManagerClosing { get { return ResourceManager.GetString("CloseReasonOfTaskManagerClosing", Culture); } }

        internal static string CloseReasonOfUserClosing { get { return ResourceManager.GetString("CloseReasonOfUserClosing", Culture); } }

        internal static string MilliSecond { get { return ResourceManager.GetString("MilliSecond", Culture); } }

        internal static string FileMonitorInterval { get { return ResourceManager.GetString("FileMonitorInterval", Culture); } }

        internal static string NextScheduleWatcherFilter { get { return ResourceManager.GetString("NextScheduleWatcherFilter", Culture); } }

        internal static string NextScheduleEncoding { get { return ResourceManager.GetString("NextScheduleEncoding", Culture); } }

        internal static string MessageOfExecuteSchedule { get { return ResourceManager.GetString("MessageOfExecuteSchedule", Culture); } }

        internal static string MessageOfExecuteFileMonitor { get { return ResourceManager.GetString("MessageOfExecuteFileMonitor", Culture); } }

        internal static string NameOfAutoOperation { get { return ResourceManager.GetString("NameOfAutoOperation", Culture); } }
    }
}
