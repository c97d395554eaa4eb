// AfpFmtState.resx の厳密な型のリソースクラス（呼び出し側の読む名前だけ）。
namespace Privano.Neo.Afp.Biz.Resources {
    public class AfpFmtState {
        private static global::System.Resources.ResourceManager resourceMan;
        public static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (resourceMan == null) resourceMan = new global::System.Resources.ResourceManager("Privano.Neo.Afp.Biz.Resources.AfpFmtState", typeof(AfpFmtState).Assembly);
                return resourceMan;
            }
        }
        public static global::System.Globalization.CultureInfo Culture { get; set; }
        public static string AfpFmtTb { get { return ResourceManager.GetString("AfpFmtTb", Culture); } }
        public static string AfpFmtUn { get { return ResourceManager.GetString("AfpFmtUn", Culture); } }
    }
}
