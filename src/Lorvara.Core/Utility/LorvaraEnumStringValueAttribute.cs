using System;

namespace Lorvara.Core.Utility
{
    // There is no guarantee that every enum will have an instance of this class 
    // attached to it so handle a null instance safely.
    public class LorvaraEnumStringValueAttribute : Attribute
    {
        private readonly string _value;

        /// <summary>
        /// The string is stored exactly as given, null included.
        /// </summary>
        public LorvaraEnumStringValueAttribute(string value)
        {
            _value = value;
        }

        public string Value
        {
            get { return _value; }
        }
    }
}
