namespace Privano.Neo.AutoOperation.Resources {
    /// <summary>
    ///   タスクトレイのアイコン（Icon.resx）。
    /// </summary>
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class Icon {
        private static global::System.Resources.ResourceManager resourceMan;

        internal Icon() {
        }

        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    resourceMan = new global::System.Resources.ResourceManager("Privano.Neo.AutoOperation.Resources.Icon", typeof(Icon).Assembly);
                }
                return resourceMan;
            }
        }

        internal static global::System.Globalization.CultureInfo Culture { get; set; }

        internal static global::System.Drawing.Icon TS1 { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("TS1", Culture); } }

        internal static global::System.Drawing.Icon TS2 { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("TS2", Culture); } }

        internal static global::System.Drawing.Icon TS3 { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("TS3", Culture); } }

        internal static global::System.Drawing.Icon TS4 { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("TS4", Culture); } }
    }
}
