/*
 * Records which type and member changed, with the old and new values.
 */
using System;

namespace Lorvara.Core
{
  public class LorvaraChangeEventArgs : EventArgs
  {
    public Type ClassType { set; get; }
    public string Name;
    public object OldValue;
    public object NewValue;

    public LorvaraChangeEventArgs(Type classType, String name, Object oldValue, Object newValue)
    {
      this.ClassType = classType;
      this.Name = name;
      this.OldValue = oldValue;
      this.NewValue = newValue;
    }

    public LorvaraChangeEventArgs(LorvaraChangeEventArgs ee)
    {
      // A null source leaves every field at its default instead of throwing.
      if (ee == null) return;
      ClassType = ee.ClassType;
      Name = ee.Name;
      OldValue = ee.OldValue;
      NewValue = ee.NewValue;
    }
  }
}
