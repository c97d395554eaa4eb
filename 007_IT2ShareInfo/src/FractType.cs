// 端数処理区分（デザイナが WeldeVio の FractionType に代入する名前）: WeldeVio の既定 1
namespace IT2ShareInfo.Utility
{
    public enum FractType { None = 1 }
}
