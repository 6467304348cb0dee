using Lorvara.Core.Base;
using Lorvara.Core.Enums;
using Lorvara.Core.Utility;

namespace Lorvara.Core.Validation
{
  /// <summary>
  /// One validation finding: its id, text, severity, check type, owner and source.
  /// </summary>
  public class LorvaraValidationMessage : LorvaraObjectBase
  {
    /// <summary>
    /// This class never assigns NullMessage.
    /// </summary>
    public static LorvaraValidationMessage NullMessage;

    protected LorvaraValidationCheckType m_ChkType;
    protected int m_MsgId;
    protected string m_Msg;
    protected LorvaraValidationMessageType m_MsgType;
    protected object m_Owner;
    protected string m_Source;

    /// <summary>
    /// Constructor
    /// </summary>
    /// <param name="id">MsgId</param>
    /// <param name="msg">Msg</param>
    /// <param name="source">Source</param>
    /// <param name="msgtype">MsgType</param>
    /// <param name="checktype">ChkType</param>
    ///<param name="owner">owner</param>
    public LorvaraValidationMessage(int id, string msg, string source, LorvaraValidationMessageType msgtype, LorvaraValidationCheckType checktype, object owner)
    {
      m_MsgId = id;
      Msg = msg;
      m_MsgType = msgtype;
      ChkType = checktype;
      Owner = owner;
      Source = source;
    }

    /// <summary>
    /// Constructor
    /// </summary>
    /// <param name="msg">Msg</param>
    /// <param name="source">Source</param>
    /// <param name="msgtype">MsgType</param>
    /// <param name="checktype">ChkType</param>
    ///<param name="owner">owner</param>
    public LorvaraValidationMessage(string msg, string source, LorvaraValidationMessageType msgtype, LorvaraValidationCheckType checktype, object owner)
    {
      // MsgId keeps its default of 0 in this constructor.
      Msg = msg;
      m_MsgType = msgtype;
      ChkType = checktype;
      Owner = owner;
      Source = source;
    }

    /// <summary>
    /// Constructor
    /// </summary>
    /// <param name="msg"></param>
    public LorvaraValidationMessage(LorvaraValidationMessage msg)
    {
      // A null source leaves every field at its default. RuleId and ShowOnReport are not copied by
      // this constructor.
      if (msg == null) return;
      m_MsgId = msg.MsgId;
      Msg = msg.Msg;
      MsgType = msg.MsgType;
      ChkType = msg.ChkType;
      Owner = msg.Owner;
      Source = msg.Source;
    }

    public int MsgId
    {
      get { return m_MsgId; }
      set { m_MsgId = value; }
    }

    public int RuleId { get; set; }

    /// <summary>
    /// If true then this message will be shown on the report message page if applicable.
    /// Do not set true on all messages as it will become difficult to read for the users.
    /// </summary>
    public bool ShowOnReport { get; set; }

    public object Owner
    {
      get { return m_Owner; }
      set { m_Owner = value; }
    }

    public string Source
    {
      get { return m_Source; }
      set { m_Source = value; }
    }

    public string Msg
    {
      get { return m_Msg; }
      set { m_Msg = value; }
    }

    public LorvaraValidationMessageType MsgType
    {
      get { return m_MsgType; }
      set { m_MsgType = value; }
    }

    public LorvaraValidationCheckType ChkType
    {
      get { return m_ChkType; }
      set { m_ChkType = value; }
    }

    public LorvaraValidationErrorMessageSource MsgSource
    {
      // Parses Source on every read. Source must be a string that LorvaraStringEnum maps to
      // LorvaraValidationErrorMessageSource.
      get { return (LorvaraValidationErrorMessageSource)LorvaraStringEnum.Parse(typeof(LorvaraValidationErrorMessageSource), Source); }
    }
  }
}
