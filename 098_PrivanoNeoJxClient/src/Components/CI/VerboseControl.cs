/*
 * Turns a set of verbose category flags into printed output. Each selected category is looked up
 * by its enum name in the Index resources to get a class name, which is resolved in this type's
 * namespace. That class is then built by reflection with the logger or the Jx method as its single
 * constructor argument. Print drives the work in a fixed order: getClasses, then getInstances,
 * then Set on every instance and one shared static Show.
 */
using System;
using System.Reflection;

namespace Privano.Neo.JxClient.Components.CI
{
    /// <summary>
    /// Verboseおもにクラス単位で分かれているメンバーを横断して、
    /// やりたいことに絞って情報お出そうというもの。
    /// </summary>
    /// <remarks>各クラスの静的メンバーと比べ、インスタンスを生成できればよいため不便な場合も。</remarks>
    public class VerboseControl
    {
        /// <summary>
        /// Passed to the constructors of the Log, Operation and Execute classes; null when the
        /// one-argument constructor was used.
        /// </summary>
        Logging _log;
        /// <summary>
        /// Passed only to the constructor of the Receive class; null after the one-argument
        /// constructor.
        /// </summary>
        JxMethod _jx;

        public VerboseCandidates Specification { get; protected set; }

        public VerboseControl(VerboseCandidates spec)
            : this(spec, null, null)
        { }

        public VerboseControl(VerboseCandidates spec, Logging log, JxMethod jx)
        {
            Specification = spec;
            _log = log;
            _jx = jx;
        }

        /// <summary>
        /// 指定された情報項目か判定する
        /// </summary>
        /// <param name="spec">指定された項目</param>
        /// <returns>指定された情報項目のON/OFF</returns>
        public bool Specified(VerboseCandidates spec)
        {
            // True only when every bit of spec is also set in Specification, so a spec combining
            // two flags needs both, and a zero-valued spec always passes.
            return ((Specification & spec) == spec);
        }

        /// <summary>
        /// None指定で判定する
        /// </summary>
        /// <returns>常にtrueを返す</returns>
        public bool IsUsually()
        {
            return (Specified(VerboseCandidates.None));
        }

        /// <summary>
        /// Verboseの形式から.NET Frameworkの型（実装クラス）を生成し返す。
        /// Verboseの一覧（enum）に対して、対応する型名がリソースに存在している想定。
        /// </summary>
        /// <returns>対応する型。未対応はnull。</returns>
        protected Type[] getClasses()
        {
            // Two passes over the enum: this one sizes the array, the next fills it, so both must
            // skip the same categories (those with no or an empty resource entry, such as
            // InitialValue, which every specification passes) or the index overruns.
            int count = 0;
            foreach (VerboseCandidates spec
                in Enum.GetValues(typeof(VerboseCandidates)))
            {
                if (spec == VerboseCandidates.None)
                { continue; }
                if (!Specified(spec))
                { continue; }

                string names =
                    Index.ResourceManager.GetString(spec.ToString());

                if (!(string.IsNullOrEmpty(names)))
                {
                    count++;
                }
            }
            if (count == 0)
            { return new Type[0]; }

            Type[] classes = new Type[count];
            int i = 0;
            // This is the namespace of the runtime type, so a derived class in another namespace
            // resolves names there; a resource value Foo becomes that namespace followed by .Foo.
            string nms = GetType().Namespace;
            foreach (VerboseCandidates spec
                in Enum.GetValues(typeof(VerboseCandidates)))
            {
                if (spec == VerboseCandidates.None)
                { continue; }
                if (!Specified(spec))
                { continue; }
                string names =
                    Index.ResourceManager.GetString(spec.ToString());

                if (!(string.IsNullOrEmpty(names)))
                {
                    names = string.Format("{0}.{1}", nms, names);
                    // Type.GetType returns null for a name it cannot find in this assembly or the
                    // core library, so the array may hold null slots, which getInstances skips.
                    classes[i] = Type.GetType(names);
                    ++i;
                }
            }
            return (classes);
        }

        /// <summary>
        /// 与えられた型からリフレクションでインスタンスのリストを生成する
        /// </summary>
        /// <param name="classes">Verboseが対応する標準出力を実装したクラス</param>
        /// <returns>生成されたクラスのインスタンスのリスト</returns>
        /// <exception cref="MissingMethodException">リフレクションに失敗</exception>
        /// <exception cref="TargetInvocationException">リフレクションに失敗</exception>
        protected Verbose[] getInstances(Type[] classes)
        {
            // Kept the same length as classes so that slot i matches type i; unresolved or
            // unrecognised types leave a null slot.
            Verbose[] instances = new Verbose[classes.Length];
            object[] param = null;
            for (int i = 0; i < classes.Length; i++)
            {
                if (classes[i] == null)
                { continue; }

                // Matches the short class name against the Index strings to choose which
                // collaborator the constructor receives.
                if (classes[i].Name.Equals(Index.Log))
                {
                    param = new object[] { _log };
                }
                else if (classes[i].Name.Equals(Index.Operation))
                {
                    param = new object[] { _log };
                }
                else if (classes[i].Name.Equals(Index.Execute))
                {
                    param = new object[] { _log };
                }
                else if (classes[i].Name.Equals(Index.Receive))
                {
                    param = new object[] { _jx };
                }
                else
                {
                    continue;
                }

                // CreateInstance calls the constructor that accepts the single argument in param.
                // No matching constructor gives MissingMethodException, and a constructor that
                // throws is wrapped in TargetInvocationException.
                instances[i] = (Verbose)classes[i].InvokeMember(null,
                           BindingFlags.CreateInstance,
                           null,
                           null,
                           param);
                param = null;
            }

            return (instances);
        }

        /// <summary>
        /// 各情報項目に指定された標準出力
        /// </summary>
        public void Print()
        {
            Logging.DebugBegan();

            // An empty specification selects nothing to print, so the reflection work is skipped.
            if (Specification == 0)
            { return; }

            if (Specification == VerboseCandidates.None)
            { return; }

            Verbose[] instances = this.getInstances(this.getClasses());
            foreach (Verbose obj in instances)
            {
                if (obj == null)
                { continue; }

                // Every instance registers its output first, and the static Show below then
                // displays it all at once.
                obj.Set();
            }
            Verbose.Show();

            Logging.DebugFinishing();
        }
    }
}
