/*
 * Property attributes that flag a property for binding and name its target and the kind of value
 * bound. When only a name is given, the kind defaults to Text.
 */
using System;

namespace Privano.Neo.Afp.DataAccess.ClassesV1.Attributes
{
  public enum BindingTypes
  {
    Text,
    SelectedValue,
    Value,
    Checked,
    Enabled,
    SelectedCheckedValue,
    CheckedValue
  }

  [AttributeUsage(AttributeTargets.Property, AllowMultiple = false, Inherited = true)]
  public class BindingTargetAttribute : Attribute
  {
    private string _name = null;
    private BindingTypes _type = BindingTypes.Text;

    public BindingTargetAttribute(string name, BindingTypes type)
    {
      _name = name;
      _type = type;
    }

    public BindingTargetAttribute(string name)
      : this(name, BindingTypes.Text)
    {
    }

    public string GetName()
    {
      return _name;
    }
    /// <summary>
    /// Returns the enum member name, such as "Checked", rather than its number, so callers compare
    /// binding kinds as strings.
    /// </summary>
    public string GetBindingType()
    {
      return _type.ToString();
    }
  }

  [AttributeUsage(AttributeTargets.Property, AllowMultiple = false, Inherited = true)]
  public class IsBindingAttribute : Attribute
  {
    private bool _bind = false;

    public IsBindingAttribute(Boolean bind)
    {
      _bind = bind;
    }

    public bool IsBinding()
    {
      return _bind;
    }
  }
}
