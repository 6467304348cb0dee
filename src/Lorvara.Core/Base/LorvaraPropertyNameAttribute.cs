using System;

namespace Lorvara.Core.Base
{
  /// <summary>
  /// Names the unit-validation key of a property's value, or of a method's return value.
  /// </summary>
  [AttributeUsage(AttributeTargets.Property | AttributeTargets.Method)]
  public class LorvaraPropertyNameAttribute : Attribute
  {
    public string UnitValidationDataKey { get; set; }
    public string UnitValidationDataKeyReturn { get; set; }
  }
}
