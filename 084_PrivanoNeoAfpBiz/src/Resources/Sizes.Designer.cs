// Sizes.resx の厳密な型のリソースクラス（呼び出し側の読む名前だけ）。
namespace Privano.Neo.Afp.Biz.Resources {
    public class Sizes {
        private static global::System.Resources.ResourceManager resourceMan;
        public static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (resourceMan == null) resourceMan = new global::System.Resources.ResourceManager("Privano.Neo.Afp.Biz.Resources.Sizes", typeof(Sizes).Assembly);
                return resourceMan;
            }
        }
        public static global::System.Globalization.CultureInfo Culture { get; set; }
        public static string Path { get { return ResourceManager.GetString("Path", Culture); } }
        public static string ApplicationType { get { return ResourceManager.GetString("ApplicationType", Culture); } }
        public static string Argument { get { return ResourceManager.GetString("Argument", Culture); } }
        public static string Arguments { get { return ResourceManager.GetString("Arguments", Culture); } }
        public static string ApName { get { return ResourceManager.GetString("ApName", Culture); } }
        public static string AfName { get { return ResourceManager.GetString("AfName", Culture); } }
        public static string UserName { get { return ResourceManager.GetString("UserName", Culture); } }
    }
}
