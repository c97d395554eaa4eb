/*
 * Holds the settings of one unit of an application sequence (an active flag, a type label and a
 * name), serializes them as XML, and gives subclasses a base Execute that reports a normal end
 * with code 0. The three bound properties change their fields only through isDifference, which
 * marks the object dirty on a real change. The type label is looked up in the ApplicationTypes
 * resources under the name of InheritedType, so it is filled only when InheritedType is set, which
 * the Type constructor does before calling setApplicationType. Clone copies an instance through an
 * XML round trip of its runtime type.
 */
using System;
using System.IO;
using System.Xml;
using System.Xml.Serialization;
using System.Windows.Forms;
using Privano.Neo.Afp.DataAccess.ClassesV1.Attributes;

namespace Privano.Neo.Afp.DataAccess.ClassesV1
{
    /// <summary>
    /// These XmlInclude entries let an XmlSerializer built for ApplicationUnit also write and read
    /// the listed derived types; serializing a derived type left out of this list through the base
    /// type would fail.
    /// </summary>
    [XmlInclude(typeof(Any))]
    [XmlInclude(typeof(Jxc))]
    [XmlInclude(typeof(Zgn))]
    [XmlInclude(typeof(Merge))]
    [XmlInclude(typeof(UserProgram))]
    public class ApplicationUnit : BindingData
    {
        public const int WATCH_INTERVAL = 1000;

        protected bool _isActive;
        protected string _applicationType;
        protected string _name;

        [XmlElement(typeof(Boolean))]
        [IsBinding(true)]
        [BindingTarget("chkIsActive", BindingTypes.Checked)]
        public bool IsActive
        {
            get { return _isActive; }
            set
            {
                try
                {
                    // Assigns only when the value differs, and isDifference then sets the dirty
                    // flag, so writing the same value again leaves IsDirty unchanged.
                    if (isDifference(_isActive, value))
                    {
                        _isActive = value;
                    }
                }
                catch (Exception ex)
                {
                    throw ex;
                }
            }
        }

        [XmlElement(typeof(string))]
        [IsBinding(true)]
        [BindingTarget("txtApplicationType", BindingTypes.Text)]
        public string ApplicationType
        {
            get { return _applicationType; }
            set
            {
                try
                {
                    if (isDifference(_applicationType, value))
                    {
                        _applicationType = value;
                    }
                }
                catch (Exception ex)
                {
                    throw ex;
                }
            }
        }

        [XmlElement(typeof(string))]
        [IsBinding(true)]
        [BindingTarget("txtName", BindingTypes.Text)]
        public string Name
        {
            get { return _name; }
            set
            {
                try
                {
                    if (isDifference(_name, value))
                    {
                        _name = value;
                    }
                }
                catch (Exception ex)
                {
                    throw ex;
                }
            }
        }

        [XmlIgnore]
        public virtual bool EndedNormally { get; protected set; }

        [XmlIgnore]
        public virtual int ReturnCode { get; protected set; }

        [XmlIgnore]
        public virtual Type InheritedType { get; protected set; }

        [XmlIgnore]
        public virtual ApplicationSequence Parent { get; set; }

        [XmlIgnore]
        public virtual int Position { get; set; }

        [XmlIgnore]
        public virtual string CommandLineArguments { get; protected set; }

        /// <summary>
        /// InheritedType must be set first: the parameterless constructor leaves it null, and
        /// reading its Name would then throw.
        /// </summary>
        protected void setApplicationType()
        {
            this.ApplicationType = Resources.ApplicationTypes.ResourceManager.GetString(InheritedType.Name);
        }

        /// <summary>
        /// Pumps pending window messages only when StaticData.Starter is "Gui", so a non-GUI start
        /// does not touch the Windows Forms message loop.
        /// </summary>
        protected void doEvents()
        {
            if (StaticData.Starter.Equals("Gui"))
            {
                Application.DoEvents();
            }
        }

        public ApplicationUnit()
        {
            // Fields are written directly rather than through the properties, so a new object
            // starts clean and IsDirtyChanged is not raised.
            this._isDirty = false;
            this._isActive = false;
            this._name = string.Empty;
            this._applicationType = string.Empty;
            this.Parent = null;
            this.EndedNormally = true;
        }
        public ApplicationUnit(Type inheritedType)
            : this()
        {
            this.InheritedType = inheritedType;
            this.setApplicationType();
        }

        /// <summary>
        /// Members marked XmlIgnore are not copied; the copy gets whatever the parameterless
        /// constructor of the runtime type sets. Deserialization runs the property setters, so any
        /// element that differs from the constructor's default marks the copy dirty.
        /// </summary>
        public virtual ApplicationUnit Clone()
        {
            //--------------------
            Logging.DebugBegan();
            //--------------------

            try
            {
                // The runtime type is used, not ApplicationUnit, so a derived instance round-trips
                // with its own members and comes back as that type.
                Type type = this.GetType();
                ApplicationUnit copy = null;

                using (MemoryStream m = new MemoryStream())
                {
                    XmlSerializer format = new XmlSerializer(type);

                    format.Serialize(m, this);
                    // Rewinds the stream; otherwise Deserialize would start reading at the end of
                    // the XML just written.
                    m.Seek(0, SeekOrigin.Begin);
                    copy = (ApplicationUnit)format.Deserialize(m);
                }
                return copy;
            }
            catch (Exception ex)
            {
                //------------------------------
                Logging.DebugException(ex);
                //------------------------------
                throw ex;
            }
        }

        public virtual void SetFixedValues()
        {
            this.setApplicationType();
        }
        public virtual void RepairValues()
        {
            // Writes the fields directly, so trimming never marks the object dirty; a null Name or
            // ApplicationType would throw here.
            this._applicationType = this._applicationType.Trim(StaticData.WhiteSpaceCollapse);
            this._name = this._name.Trim(StaticData.WhiteSpaceCollapse);
        }
        /// <summary>
        /// The base version only records a normal end with return code 0; it is virtual so derived
        /// units can replace it.
        /// </summary>
        public virtual void Execute()
        {
            //--------------------
            Logging.DebugBegan();
            //--------------------
            this.EndedNormally = true;
            this.ReturnCode = 0;
            //---------------------------
            Logging.DebugFinishing();
            //---------------------------
        }
    }
}
