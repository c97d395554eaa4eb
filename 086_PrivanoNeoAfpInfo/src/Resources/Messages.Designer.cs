// Messages.resx の厳密な型のリソースクラス（呼び出し側が読む鍵のプロパティ）。
namespace Privano.Neo.Afp.Info.Resources {
    public class Messages {
        private static global::System.Resources.ResourceManager resourceMan;
        public static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (resourceMan == null) resourceMan = new global::System.Resources.ResourceManager("Privano.Neo.Afp.Info.Resources.Messages", typeof(Messages).Assembly);
                return resourceMan;
            }
        }
        public static global::System.Globalization.CultureInfo Culture { get; set; }
        public static string RelationIDNotFound { get { return ResourceManager.GetString("RelationIDNotFound", Culture); } }
        public static string InformationNotFound { get { return ResourceManager.GetString("InformationNotFound", Culture); } }
        public static string LogNotFound { get { return ResourceManager.GetString("LogNotFound", Culture); } }
        public static string ExecuteNotFound { get { return ResourceManager.GetString("ExecuteNotFound", Culture); } }
    }
}
