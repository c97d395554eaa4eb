namespace Privano.Neo.Base.Presentation
{
    // 転送中の画面から実行部へ返す呼び出し（TransferingDialog.Quit と 109 GraphicInterface が使う）。

    /// <summary>利用者が中止を選んだとき、実行部に中止を伝えます。</summary>
    public delegate void QuitFromUserInterface();

    /// <summary>画面を閉じたとき、実行部に画面の後始末を伝えます。</summary>
    public delegate void FreeAtUserInterface();
}
