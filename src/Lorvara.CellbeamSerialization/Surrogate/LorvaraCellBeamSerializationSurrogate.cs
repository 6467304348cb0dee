/*
 * Abstract base that adds one helper, ReadVersion. In version-1 streams, ReadVersion consumes and
 * discards a Version string that comes before a type's fields; in other streams it reads nothing.
 */
using Lorvara.Serialization.IO;
using Lorvara.Serialization.Surrogates;
using System;

namespace Lorvara.CellbeamSerialization.Surrogate
{
    internal abstract class LorvaraCellBeamSerializationSurrogate : LorvaraSerializationSurrogate
    {
        public LorvaraCellBeamSerializationSurrogate(Type type) : base(type)
        {

        }
        protected void ReadVersion(ILorvaraReader r)
        {
            if (LorvaraCellbeamSerializationManager.Equal_SerializationVersion1)
            {
                r.ReadString("Version");
            }
        }
    }

}
