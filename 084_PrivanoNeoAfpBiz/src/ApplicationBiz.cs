/*
 * Validates one application unit of an ApplicationFlow and writes the edited unit back into that
 * flow's sequence. Each failed rule is reported twice: once through BusinessLogic.putError and
 * once as an ErrorInfoEx added to the shared el list, which is tied to the entity's control. Check
 * creates a fresh el, so Check must run on this instance before checkBranchAction or
 * checkFaultProgramPath append to it. The flow passed to the constructor supplies the names used
 * in the messages and the list that Save writes into.
 */
using System;
using Privano.Neo.Base.BusinessLogics;
using Privano.Neo.Base.BusinessLogics.Entities;
using Privano.Neo.Afp.DataAccess.ClassesV1;

namespace Privano.Neo.Afp.Biz
{
    public class ApplicationBiz : AfpBiz
    {
        /// <summary>
        /// Stays null under the parameterless constructor, but Check, the helpers and Save all
        /// dereference it.
        /// </summary>
        protected ApplicationFlow parent;
        /// <summary>
        /// Starts at 0 and is not changed here, so checkBranchAction names application 0 unless a
        /// subclass sets it.
        /// </summary>
        protected int applicationIndex;
        /// <summary>
        /// Replaced on every Check call, so errors from an earlier call are dropped.
        /// </summary>
        protected ErrorList el;

        public ApplicationBiz()
            : base()
        {
            applicationIndex = 0;
        }

        public ApplicationBiz(object instance)
            : this()
        {
            // The cast throws InvalidCastException if instance is not an ApplicationFlow.
            parent = (ApplicationFlow)instance;
        }

        public override ErrorList Check(Entity entity)
        {
            el = new ErrorList();
            var instance = (ApplicationUnit)entity.GetSource();
            // An inactive unit is not checked and gets an empty list back.
            if (instance.IsActive)
            {
                // The value is trimmed first, so a name such as "   " counts as empty.
                if (instance.Name.Trim().Equals(string.Empty))
                {
                    BusinessLogic.putError("10202300", new string[] { parent.Name, instance.Name });
                    el.Add(new ErrorInfoEx(string.Empty, getMessage("10202300", new string[] { parent.Name, instance.Name }), getControlName(entity, "Name")));
                }
                else if (!Common.IsNameCorrectPattern(instance.Name))  // 文字制限チェック
                {
                    BusinessLogic.putError("10202303",
                        new string[] { parent.Name, instance.Name });
                    el.Add(new ErrorInfoEx(string.Empty,
                                           getMessage("10202303",
                                           new string[] { parent.Name, instance.Name }),
                                           getControlName(entity, "Name")));
                }
            }
            return el;
        }

        protected void checkBranchAction(BranchAction instance, string controlName)
        {
            string pName = parent.Name;
            string aName = parent.Sequence.Applications[applicationIndex].Name;

            if (instance.IsActive)
            {
                bool hasArguments = false;
                // Only one non-empty argument is needed: {"", "-v"} sets hasArguments, while {"",
                // null} does not.
                foreach (string parameter in instance.ProgramArguments)
                {
                    if (!String.IsNullOrEmpty(parameter))
                    {
                        hasArguments = true;
                        break;
                    }
                }
                // Arguments with no program path are reported as 10202305, with the literal field
                // name "ProgramPath" as the third message value.
                if (hasArguments && instance.ProgramPath.Equals(string.Empty))
                {
                    el.Add(new ErrorInfoEx(string.Empty, getMessage("10202305", new string[] { pName, aName, "ProgramPath" }), controlName));
                    BusinessLogic.putError("10202305", new string[] { pName, aName, "ProgramPath" });
                }
            }
        }

        /// <summary>
        /// name, not the indexed application's name, goes into the messages.
        /// </summary>
        protected void checkFaultProgramPath(string name, BranchAction instance, string controlName)
        {
            // プログラムパス
            if (!instance.ProgramPath.Equals(string.Empty))
            {
                FileCheckedResults result = Common.CheckAbsoluteFileName(instance.ProgramPath);
                // InvalidCharExist gives 10202307, DriveNotExist gives 10202450, and any other
                // result that is not Ok gives 10202304.
                if (result == FileCheckedResults.InvalidCharExist)
                {
                    el.Add(new ErrorInfoEx(string.Empty, getMessage("10202307", new string[] { parent.Name, name, instance.ProgramPath }), controlName));
                    BusinessLogic.putError("10202307", new string[] { parent.Name, name, instance.ProgramPath });
                }
                else if (result == FileCheckedResults.DriveNotExist)
                {
                    el.Add(new ErrorInfoEx(string.Empty, getMessage("10202450", new string[] { parent.Name, name, instance.ProgramPath }), controlName));
                    BusinessLogic.putError("10202450", new string[] { parent.Name, name, instance.ProgramPath });

                }
                else if (result != FileCheckedResults.Ok)
                {
                    el.Add(new ErrorInfoEx(string.Empty, getMessage("10202304", new string[] { parent.Name, name, instance.ProgramPath }), controlName));
                    BusinessLogic.putError("10202304", new string[] { parent.Name, name, instance.ProgramPath });
                }
            }
        }

        public void Save(Entity entity, int index)
        {
            // Replaces the slot at index in place, so index must already be within the list.
            parent.Sequence.Applications[index] = (ApplicationUnit)entity.GetSource();
        }

        public ApplicationFlow GetParent()
        {
            return parent;
        }
    }
}
