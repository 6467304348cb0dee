/*
 * Reads arrays of restraint data. It handles version 1 files itself and defers other versions to
 * the generic array surrogate base.
 */
using Lorvara.Core.Model;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
    internal class LorvaraCellBeamRestraintDataArraySurrogate : LorvaraCellBeamArraySerializationSurrogate<LorvaraRestraintData>
    {
        public LorvaraCellBeamRestraintDataArraySurrogate() : base("RestraintData") 
        {
        }

        public override object Instantiate(ILorvaraReader r)
        {
            // The version entry is read before the base creates the array.
            ReadVersion(r);
            return base.Instantiate(r);
        }

        public override object ReadDirect(ILorvaraReader r, object graph)
        {

            LorvaraRestraintData[] arr = null;
            // Version 1 stores each element as two unnamed doubles, x then k, and every slot is
            // filled with a new instance.
            if (LorvaraCellbeamSerializationManager.Equal_SerializationVersion1)
            {
                arr = graph as LorvaraRestraintData[];
                for (int i = 0; i < arr.Length; i++)
                {
                    arr[i] = new LorvaraRestraintData();
                    arr[i].x = r.ReadDouble();
                    arr[i].k = r.ReadDouble();
                }
            }
            else
            {
                arr = base.ReadDirect(r, graph) as LorvaraRestraintData[];
            }

            return arr;
        }
    }
}
