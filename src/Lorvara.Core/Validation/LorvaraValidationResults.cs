/*
 * Collects validation messages through AddMsg and AddMsgRange and returns them as an array. Clear
 * empties the collection so it can be reused.
 */
using Lorvara.Core.Base;

namespace Lorvara.Core.Validation
{
  public class LorvaraValidationResults
  {
    protected LorvaraCollectionBase<LorvaraValidationMessage> m_Msgs = new LorvaraCollectionBase<LorvaraValidationMessage>();

    public LorvaraValidationMessage[] GetMsgs()
    {
      return m_Msgs.ToArray();
    }

    public void Clear()
    {
      m_Msgs.Clear();
    }

    public void AddMsg(LorvaraValidationMessage msg)
    {
      m_Msgs.Add(msg);
    }

    public void AddMsgRange(LorvaraValidationMessage[] msgs)
    {
      m_Msgs.AddRange(msgs);
    }
  }
}
