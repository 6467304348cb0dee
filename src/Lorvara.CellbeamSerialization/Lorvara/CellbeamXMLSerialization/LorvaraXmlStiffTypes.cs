/*
 * Stiffener kinds with fixed integer values, so reordering members keeps stored numbers.
 */
namespace Lorvara.CellbeamXMLSerialization
{
   public enum LorvaraXmlStiffTypes
   {
      None = 0,
      WELDTEE = 8,
      HORIZPLATE = 7,
      RING = 6,
   }
}
