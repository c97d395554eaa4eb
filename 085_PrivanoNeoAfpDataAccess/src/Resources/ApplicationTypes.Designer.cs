// ApplicationTypes.resx の厳密な型のリソースクラス（呼び出し側が読む鍵のプロパティ）。
namespace Privano.Neo.Afp.DataAccess.Resources {
    public class ApplicationTypes {
        private static global::System.Resources.ResourceManager resourceMan;
        public static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (resourceMan == null) resourceMan = new global::System.Resources.ResourceManager("Privano.Neo.Afp.DataAccess.Resources.ApplicationTypes", typeof(ApplicationTypes).Assembly);
                return resourceMan;
            }
        }
        public static global::System.Globalization.CultureInfo Culture { get; set; }
        public static string Any { get { return ResourceManager.GetString("Any", Culture); } }
        public static string Jxc { get { return ResourceManager.GetString("Jxc", Culture); } }
        public static string Zgn { get { return ResourceManager.GetString("Zgn", Culture); } }
        public static string Merge { get { return ResourceManager.GetString("Merge", Culture); } }
        public static string UserProgram { get { return ResourceManager.GetString("UserProgram", Culture); } }
        public static string NameOfJxc { get { return ResourceManager.GetString("NameOfJxc", Culture); } }
        public static string NameOfMerge { get { return ResourceManager.GetString("NameOfMerge", Culture); } }
        public static string NameOfForwardUserProgram { get { return ResourceManager.GetString("NameOfForwardUserProgram", Culture); } }
        public static string NameOfForwardAny { get { return ResourceManager.GetString("NameOfForwardAny", Culture); } }
        public static string NameOfBackwardAny { get { return ResourceManager.GetString("NameOfBackwardAny", Culture); } }
        public static string NameOfBackwardUserProgram { get { return ResourceManager.GetString("NameOfBackwardUserProgram", Culture); } }
        public static string UnitNameCompress { get { return ResourceManager.GetString("UnitNameCompress", Culture); } }
        public static string UnitNameDeCompress { get { return ResourceManager.GetString("UnitNameDeCompress", Culture); } }
        public static string FormatOfNameOfChildAny { get { return ResourceManager.GetString("FormatOfNameOfChildAny", Culture); } }
        public static string ChildAnyType { get { return ResourceManager.GetString("ChildAnyType", Culture); } }
    }
}
