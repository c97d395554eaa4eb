// Privano.Neo.Properties.Resources: Neo.exe のアイコン（Properties\Resources.resx、空白の代わり）。
namespace Privano.Neo.Properties
{
    internal class Resources
    {
        private static global::System.Resources.ResourceManager resourceMan;
        internal static global::System.Resources.ResourceManager ResourceManager
        {
            get
            {
                if (resourceMan == null) resourceMan = new global::System.Resources.ResourceManager("Privano.Neo.Properties.Resources", typeof(Resources).Assembly);
                return resourceMan;
            }
        }
        internal static global::System.Drawing.Icon TB1 { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("TB1"); } }
        internal static global::System.Drawing.Icon TB2 { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("TB2"); } }
        internal static global::System.Drawing.Icon TB3 { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("TB3"); } }
        internal static global::System.Drawing.Icon TB4 { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("TB4"); } }
        internal static global::System.Drawing.Icon TB5 { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("TB5"); } }
        internal static global::System.Drawing.Icon TB6 { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("TB6"); } }
        internal static global::System.Drawing.Icon TB7 { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("TB7"); } }
        internal static global::System.Drawing.Icon TB8 { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("TB8"); } }
        internal static global::System.Drawing.Icon TB9 { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("TB9"); } }
        internal static global::System.Drawing.Icon TB10 { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("TB10"); } }
        internal static global::System.Drawing.Icon TB11 { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("TB11"); } }
        internal static global::System.Drawing.Icon TB12 { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("TB12"); } }
        internal static global::System.Drawing.Icon TB13 { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("TB13"); } }
        internal static global::System.Drawing.Icon TB14 { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("TB14"); } }
        internal static global::System.Drawing.Icon TB15 { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("TB15"); } }
        internal static global::System.Drawing.Icon TB16 { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("TB16"); } }
        internal static global::System.Drawing.Icon TB17 { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("TB17"); } }
        internal static global::System.Drawing.Icon TB18 { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("TB18"); } }
        internal static global::System.Drawing.Icon TB19 { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("TB19"); } }
        internal static global::System.Drawing.Icon TB20 { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("TB20"); } }
        internal static global::System.Drawing.Icon warn { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("warn"); } }
        internal static global::System.Drawing.Icon error { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("error"); } }
        internal static global::System.Drawing.Icon fatal { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("fatal"); } }
        internal static global::System.Drawing.Icon success { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("success"); } }
        internal static global::System.Drawing.Icon failure { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("failure"); } }
        internal static global::System.Drawing.Icon cancel { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("cancel"); } }
        internal static global::System.Drawing.Icon neo { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("neo"); } }
        internal static global::System.Drawing.Icon info { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("info"); } }
        internal static global::System.Drawing.Icon StarterCommand { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("StarterCommand"); } }
        internal static global::System.Drawing.Icon StarterFileMonitor { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("StarterFileMonitor"); } }
        internal static global::System.Drawing.Icon StarterGui { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("StarterGui"); } }
        internal static global::System.Drawing.Icon StarterSchedule { get { return (global::System.Drawing.Icon)ResourceManager.GetObject("StarterSchedule"); } }
    }
}
