namespace Privano.Neo.Base.BusinessLogics.Entities
{
    /// <summary>
    /// 設定ファイルが検査に通らなかったとき、エンティティの代わりに返す誤りの一覧（108 / 084 の Edit）。
    /// 初版に無かったため呼び出し側から書き起こし。
    /// </summary>
    public class ErrorEntity : Entity
    {
        public ErrorList Errors { get; private set; }

        public ErrorEntity(ErrorList errors) : base(errors)
        {
            Errors = errors ?? new ErrorList();
        }
    }
}
