// ProgressMessage.resx の厳密な型のリソースクラス（呼び出し側が読む鍵のプロパティ）。
namespace Privano.Neo.Afp.DataAccess.Resources {
    public class ProgressMessage {
        private static global::System.Resources.ResourceManager resourceMan;
        public static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (resourceMan == null) resourceMan = new global::System.Resources.ResourceManager("Privano.Neo.Afp.DataAccess.Resources.ProgressMessage", typeof(ProgressMessage).Assembly);
                return resourceMan;
            }
        }
        public static global::System.Globalization.CultureInfo Culture { get; set; }
        public static string ApplicationFlowStarted { get { return ResourceManager.GetString("ApplicationFlowStarted", Culture); } }
        public static string ApplicationFlowEnded { get { return ResourceManager.GetString("ApplicationFlowEnded", Culture); } }
        public static string ApplicationStarted { get { return ResourceManager.GetString("ApplicationStarted", Culture); } }
        public static string ApplicationEnded { get { return ResourceManager.GetString("ApplicationEnded", Culture); } }
        public static string ApplicationCancelled { get { return ResourceManager.GetString("ApplicationCancelled", Culture); } }
        public static string ReceivingBoxName { get { return ResourceManager.GetString("ReceivingBoxName", Culture); } }
        public static string BoxReceiveJxcName { get { return ResourceManager.GetString("BoxReceiveJxcName", Culture); } }
    }
}
