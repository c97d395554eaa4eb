/*
 * Lets a screen edit one user program in a flow, found by its index in the flow's application
 * sequence. Edit wraps the unit at that index, Check hands the edited unit and the flow to
 * UpaSetting, and Save puts the edited unit back at the same index, so the index must still point
 * to that unit between calls.
 */
using Privano.Neo.Afp.Biz.Entities;
using Privano.Neo.Afp.DataAccess.ClassesV1;

namespace Privano.Neo.Afp.Biz
{
    /// <summary>
    /// フローの中のユーザープログラム 1 つの画面用ロジック（ApplicationFlowBiz と 087 frmUserApp が使う）。
    /// 検査はユーザープログラムの検査 UpaSetting に任せます。
    /// </summary>
    public class UserProgramBiz
    {
        private readonly ApplicationFlow _applicationFlow;
        private readonly int _index;

        public UserProgramBiz(object applicationFlow, int index)
        {
            // The cast throws InvalidCastException at construction if the object passed is not an
            // ApplicationFlow.
            _applicationFlow = (ApplicationFlow)applicationFlow;
            _index = index;
        }

        /// <summary>位置 index のユーザープログラムのエンティティ。</summary>
        public UserProgramEntity Edit()
        {
            // Throws InvalidCastException if the unit at this index is not a UserProgram.
            return new UserProgramEntity((UserProgram)_applicationFlow.Sequence.Applications[_index]);
        }

        /// <summary>ユーザープログラムの設定を検査します。</summary>
        public ErrorList Check(ApplicationEntity entity)
        {
            return new UpaSetting(_applicationFlow, (ApplicationUnit)entity.GetSource()).Check();
        }

        /// <summary>画面で変えたユーザープログラムをフローの位置 index に戻します。</summary>
        public void Save(ApplicationEntity entity)
        {
            _applicationFlow.Sequence.Applications[_index] = (ApplicationUnit)entity.GetSource();
        }
    }
}
