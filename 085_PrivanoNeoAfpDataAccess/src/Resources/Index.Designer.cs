// Index.resx の厳密な型のリソースクラス（呼び出し側が読む鍵のプロパティ）。
namespace Privano.Neo.Afp.DataAccess.Resources {
    public class Index {
        private static global::System.Resources.ResourceManager resourceMan;
        public static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (resourceMan == null) resourceMan = new global::System.Resources.ResourceManager("Privano.Neo.Afp.DataAccess.Resources.Index", typeof(Index).Assembly);
                return resourceMan;
            }
        }
        public static global::System.Globalization.CultureInfo Culture { get; set; }
        public static string JxcAssembly { get { return ResourceManager.GetString("JxcAssembly", Culture); } }
        public static string ZcAssembly { get { return ResourceManager.GetString("ZcAssembly", Culture); } }
        public static string AnyTranAssembly { get { return ResourceManager.GetString("AnyTranAssembly", Culture); } }
        public static string ZipAssembly { get { return ResourceManager.GetString("ZipAssembly", Culture); } }
        public static string ZippingArgumentsFormat { get { return ResourceManager.GetString("ZippingArgumentsFormat", Culture); } }
        public static string UnzippingArgumentsFormat { get { return ResourceManager.GetString("UnzippingArgumentsFormat", Culture); } }
        public static string MimeTypeOfZip { get { return ResourceManager.GetString("MimeTypeOfZip", Culture); } }
        public static string DefaultSuccessCodePattern { get { return ResourceManager.GetString("DefaultSuccessCodePattern", Culture); } }
        public static string ReceiveSuccessCodePattern { get { return ResourceManager.GetString("ReceiveSuccessCodePattern", Culture); } }
        public static string NoReceiveFileTrueSuccessCodePattern { get { return ResourceManager.GetString("NoReceiveFileTrueSuccessCodePattern", Culture); } }
        public static string InactiveSuccessCodePattern { get { return ResourceManager.GetString("InactiveSuccessCodePattern", Culture); } }
        public static string JXCProtocol { get { return ResourceManager.GetString("JXCProtocol", Culture); } }
        public static string ZGNProtocol { get { return ResourceManager.GetString("ZGNProtocol", Culture); } }
        public static string OutputDataFileName { get { return ResourceManager.GetString("OutputDataFileName", Culture); } }
        public static string DataFileName { get { return ResourceManager.GetString("DataFileName", Culture); } }
        public static string UserIsDifferentFromFileName { get { return ResourceManager.GetString("UserIsDifferentFromFileName", Culture); } }
        public static string ReceiveBoxValue { get { return ResourceManager.GetString("ReceiveBoxValue", Culture); } }
        public static string RealTimeInformationPath { get { return ResourceManager.GetString("RealTimeInformationPath", Culture); } }
        public static string ApplicationsInformationPath { get { return ResourceManager.GetString("ApplicationsInformationPath", Culture); } }
        public static string NoLicense { get { return ResourceManager.GetString("NoLicense", Culture); } }
        public static string Expired { get { return ResourceManager.GetString("Expired", Culture); } }
        public static string FlowBoxName { get { return ResourceManager.GetString("FlowBoxName", Culture); } }
    }
}
