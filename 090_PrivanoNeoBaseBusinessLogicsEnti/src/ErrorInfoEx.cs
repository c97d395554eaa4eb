using System;

namespace Privano.Neo.Base.BusinessLogics.Entities
{
    /// <summary>
    /// エラー情報(画面用)
    /// </summary>
    public class ErrorInfoEx : ErrorInfo
    {
        #region private変数

        //なし

        #endregion

        #region プロパティ

        /// <summary>
        /// 対象コントロール名配列へのアクセス
        /// </summary>
        public string[] ControlNames
        {
            // Read-only view with no storage of its own: the names come from the base
            // ElementNames, so whatever the constructors handed to the base is what the screen
            // sees. The single-control constructor wraps its argument in a one-element array, so a
            // null control name gives one null entry rather than an empty list.
            get { return base.ElementNames; }
        }

        ///// <summary>
        ///// ｴﾗｰﾒｯｾｰｼﾞへのアクセス
        ///// </summary>
        public string Message
        {
            // Read-only alias of the base ErrorMessage under the name the screens use; it holds no
            // separate copy, so it always matches the message passed to the base, including the
            // one copied from an ErrorInfo.
            get { return base.ErrorMessage; }
        }


        #endregion

        #region メソッド

        /// <summary>
        /// 例外を指定して、新しいインスタンスを初期化します
        /// </summary>
        /// <param name="ex">エラーの原因となった例外のインスタンス</param>
        public ErrorInfoEx(Exception ex)
            : base(ex)
        {
        }

        /// <summary>
        /// 新しいインスタンスを初期化します(コントロール名複数指定)
        /// </summary>
        /// <param name="pos">発生箇所</param>
        /// <param name="msg">ｴﾗｰﾒｯｾｰｼﾞ</param>
        /// <param name="controls">問題となっているコントロール名</param>
        public ErrorInfoEx(string pos, string msg, string[] controls)
            : this(pos, msg, string.Empty, controls)
        {
        }

        /// <summary>
        /// 新しいインスタンスを初期化します
        /// </summary>
        /// <param name="pos">発生箇所</param>
        /// <param name="msg">ｴﾗｰﾒｯｾｰｼﾞ</param>
        /// <param name="code">エラーコード</param>
        /// <param name="controls">問題となっているコントロール名</param>
        public ErrorInfoEx(string pos, string msg, string code, string[] controls)
            : base(pos, msg, code, string.Empty, string.Empty, controls)
        {
        }

        /// <summary>
        /// 新しいインスタンスを初期化します(コントロール名単数指定)
        /// </summary>
        /// <param name="pos">発生箇所</param>
        /// <param name="msg">ｴﾗｰﾒｯｾｰｼﾞ</param>
        /// <param name="control">問題となっているコントロール名</param>
        public ErrorInfoEx(string pos, string msg, string control)
            : this(pos, msg, new string[] { control })
        {
        }

        /// <summary>
        /// 新しいインスタンスを初期化します
        /// </summary>
        /// <param name="msg">ｴﾗｰﾒｯｾｰｼﾞ</param>
        /// <param name="controls">問題となっているコントロール名</param>
        public ErrorInfoEx(string msg, string[] controls)
            : this(string.Empty, msg, string.Empty, controls)
        {
        }

        /// <summary>
        /// 新しいインスタンスを初期化します
        /// </summary>
        /// <param name="msg">ｴﾗｰﾒｯｾｰｼﾞ</param>
        public ErrorInfoEx(string msg)
            : base(string.Empty, msg)
        {
        }

        /// <summary>
        /// 新しいインスタンスを初期化します
        /// </summary>
        /// <param name="position">発生箇所</param>
        /// <param name="msg">ｴﾗｰﾒｯｾｰｼﾞ</param>
        public ErrorInfoEx(string position, string msg)
            : base(position, msg)
        {
        }

        /// <summary>
        /// 新しいインスタンスを初期化します
        /// </summary>
        /// <param name="ei">基になるエラー情報</param>
        public ErrorInfoEx(ErrorInfo ei)
            : base(ei.Position, ei.ErrorMessage, ei.ErrorCode, ei.UserName, ei.UserXmlName, ei.FileName, ei.ElementNames)
        {
        }

        #endregion
    }
}
