/*
 * Redirects type names met during binary deserialization to six current enum types, ignoring the
 * assembly name. Any other name throws NotSupportedException.
 */
using Lorvara.Core.Enums;
using System;
using System.Runtime.Serialization;

namespace Lorvara.CellbeamSerialization
{
  /// <summary>   
  /// When required types aren't found during project deserialisation,
  /// the binder class redirects them to Version 2.0 (v3.2) types.
  /// </summary>
  internal sealed class LorvaraVersion1ToVersion2DeserializationBinder : SerializationBinder
  {
    /// <summary>
    /// The checks use substring matches tried in order, and the first match wins. For example, any
    /// name containing "LorvaraLoadType" binds to LorvaraLoadType, even if it also contains a later
    /// enum's name.
    /// </summary>
    public override Type BindToType(string assemblyName, string typeName)
    {
      if (typeName.Contains(nameof(LorvaraLoadType)))
      {
        return typeof(LorvaraLoadType);
      }
      else if (typeName.Contains(nameof(LorvaraCellBeamModelDataStatus)))
      {
        return typeof(LorvaraCellBeamModelDataStatus);
      }
      else if (typeName.Contains(nameof(LorvaraCellBeamFireMethod)))
      {
        return typeof(LorvaraCellBeamFireMethod);
      }
      else if (typeName.Contains(nameof(LorvaraECAnnexType)))
      {
        return typeof(LorvaraECAnnexType);
      }
      else if (typeName.Contains(nameof(LorvaraPCUReinfType)))
      {
        return typeof(LorvaraPCUReinfType);
      }
      else if (typeName.Contains(nameof(LorvaraPCUMeshType)))
      {
        return typeof(LorvaraPCUMeshType);
      }
      else
      {
        throw new NotSupportedException();
      }
    }
  }
}
