/*
 * Reads and writes a validation message's id, text, message type, check type and source under
 * named fields. Instantiate builds an empty message for ReadData to fill.
 */
using Lorvara.Core.Validation;
using Lorvara.Serialization.IO;

namespace Lorvara.CellbeamSerialization.Surrogate
{
    internal class LorvaraCellBeamValidationMessageSurrogate : LorvaraCellBeamObjectSurrogate
    {
        public LorvaraCellBeamValidationMessageSurrogate() : base(typeof(LorvaraValidationMessage)) { }

        public override object Instantiate(ILorvaraReader reader)
        {
            // The cast makes the null argument choose the constructor overload that takes a
            // LorvaraValidationMessage.
            return new LorvaraValidationMessage((LorvaraValidationMessage)null);
        }

        public override object ReadData(ILorvaraReader r, object graph)
        {
            LorvaraValidationMessage message = (LorvaraValidationMessage)graph;
            ReadVersion(r);
            message.MsgId = r.ReadInt32("MsgId");
            message.Msg = r.ReadString("Msg");
            message.MsgType = (LorvaraValidationMessageType)r.ReadEnum(typeof(LorvaraValidationMessageType), "MsgType");
            message.ChkType = (LorvaraValidationCheckType)r.ReadEnum(typeof(LorvaraValidationCheckType), "ChkType");

            // Owner is read only when the manager's Equal_SerializationVersion1 flag is true,
            // unnamed and between ChkType and Source. WriteData has no Owner step, so a change
            // here needs the write side checked too.
            if (LorvaraCellbeamSerializationManager.Equal_SerializationVersion1)
            {
                message.Owner = r.ReadObject();
            }

            message.Source = r.ReadString("Source");

            return message;
        }

        public override void WriteData(ILorvaraWriter w, object graph)
        {
            LorvaraValidationMessage message = (LorvaraValidationMessage)graph;
            w.Write(message.MsgId, "MsgId");
            w.Write(message.Msg, "Msg");
            w.Write(message.MsgType, "MsgType");
            w.Write(message.ChkType, "ChkType");
            w.Write(message.Source, "Source");
        }
    }
}
