/*
 * Exposes two DataMember values created with the object. Their private setters stop callers from
 * replacing them, though the data contract serializer can still set them.
 */
using System.Runtime.Serialization;
using Lorvara.CommonData.EngVariableTypes;

namespace Lorvara.CommonData.Output
{
    [DataContract(Namespace = "")]
    public class LorvaraInternalForcesOutput
    {
        [DataMember] public LorvaraDoubleEngTeeParam Pi { get; private set; } = new LorvaraDoubleEngTeeParam();

        [DataMember] public LorvaraDoubleEngTeeParam T { get; private set; } = new LorvaraDoubleEngTeeParam();
    }
}
