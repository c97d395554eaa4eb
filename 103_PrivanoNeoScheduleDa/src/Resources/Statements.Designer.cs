// Statements.resx の厳密な型のリソースクラス。
namespace Privano.Neo.Schedule.Da.Resources {
    public class Statements {
        private static global::System.Resources.ResourceManager resourceMan;
        public static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (resourceMan == null) resourceMan = new global::System.Resources.ResourceManager("Privano.Neo.Schedule.Da.Resources.Statements", typeof(Statements).Assembly);
                return resourceMan;
            }
        }
        public static global::System.Globalization.CultureInfo Culture { get; set; }
        public static string NoFileOfFlow { get { return ResourceManager.GetString("NoFileOfFlow", Culture); } }
    }
}
