// Messages.resx の厳密な型のリソースクラス（呼び出し側が読む鍵のプロパティ）。
namespace Privano.Neo.Afp.DataAccess.Resources {
    public class Messages {
        private static global::System.Resources.ResourceManager resourceMan;
        public static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (resourceMan == null) resourceMan = new global::System.Resources.ResourceManager("Privano.Neo.Afp.DataAccess.Resources.Messages", typeof(Messages).Assembly);
                return resourceMan;
            }
        }
        public static global::System.Globalization.CultureInfo Culture { get; set; }
        public static string DiskFull { get { return ResourceManager.GetString("DiskFull", Culture); } }
    }
}
