using System.Runtime.Serialization;

namespace Lorvara.Serialization.IO
{
  /// <summary>
  /// The context of a load: StreamingContext.Context is the object the caller passed to Load, or
  /// null.
  /// </summary>
  public class LorvaraSerializationContext
  {
    public LorvaraSerializationContext(object context)
    {
      StreamingContext = new StreamingContext(StreamingContextStates.All, context);
    }

    public StreamingContext StreamingContext { get; }
  }
}
