/*
 * Serves as the base for data objects bound to form controls. It keeps an IsDirty flag that raises
 * IsDirtyChanged when assigned, and carries one IsBinding and one BindingTarget attribute instance
 * describing the target control. Write runs a callback only while the object is dirty. Property
 * setters in derived classes go through isDifference, which sets the flag field directly without
 * raising the event.
 */
using System;
using System.Xml.Serialization;
using Privano.Neo.Afp.DataAccess.ClassesV1.Attributes;

namespace Privano.Neo.Afp.DataAccess.ClassesV1
{
    public class BindingData
    {
        public delegate void WriteCallback();
        /// <summary>
        /// Raised on every assignment to IsDirty, even when the value does not change.
        /// </summary>
        public event EventHandler IsDirtyChanged;

        protected IsBindingAttribute _isBinding;
        protected BindingTargetAttribute _bindingTarget;
        protected bool _isDirty;

        protected WriteCallback _writeCallback;

        [XmlIgnore]
        public bool IsDirty
        {
            get { return _isDirty; }
            set
            {
                _isDirty = value;
                if (this.IsDirtyChanged != null)
                {
                    this.IsDirtyChanged(this, new EventArgs());
                }
            }
        }

        /// <summary>
        /// Callers pass the current field first and the incoming value second. When the second is
        /// null, a change is reported only if the first is not null; otherwise Equals decides,
        /// which for arrays compares references. A change writes _isDirty directly, so
        /// IsDirtyChanged is not raised, and a false result never clears the flag.
        /// </summary>
        protected bool isDifference(object newValue, object oldValue)
        {
            bool retVal = false;

            try
            {
                if (oldValue == null)
                {
                    if (newValue != null)
                    {
                        retVal = true;
                    }
                }
                else
                {
                    retVal = (oldValue.Equals(newValue) == false);
                }
                if (retVal)
                {
                    this._isDirty = retVal;
                }
                return retVal;
            }
            catch(Exception ex)
            {
                throw ex;
            }
        }
        public void SetWriteCallback(WriteCallback callback)
        {
            this._writeCallback = callback;
        }
        public BindingData(bool isBinding, string name, BindingTypes type)
        {
            this._isDirty = false;
            this._writeCallback = null;
            this._isBinding = new IsBindingAttribute(isBinding);
            this._bindingTarget = new BindingTargetAttribute(name, type);
        }
        public BindingData(bool isBinding, string name)
            :this(isBinding, name, BindingTypes.Enabled)
        {}
        /// <summary>
        /// With no arguments the binding target is the Enabled state of "btnOk", and
        /// GetBindingDataName names IsDirty as the member bound to it.
        /// </summary>
        public BindingData()
            :this(true, "btnOk", BindingTypes.Enabled)
        {}

        public IsBindingAttribute GetIsBinding()
        {
            return this._isBinding;
        }
        public BindingTargetAttribute GetBindingTarget()
        {
            return this._bindingTarget;
        }
        public string GetBindingDataName()
        {
            return "IsDirty";
        }

        /// <summary>
        /// Runs the callback only when the object is dirty and a callback has been set; the dirty
        /// flag is not cleared here.
        /// </summary>
        public void Write()
        {
            Logging.DebugBegan();

            try
            {
                if ((this._isDirty) && (this._writeCallback != null))
                {
                    this._writeCallback();
                }
            }
            catch(Exception ex)
            {
                throw ex;
            }
        }
    }
}
