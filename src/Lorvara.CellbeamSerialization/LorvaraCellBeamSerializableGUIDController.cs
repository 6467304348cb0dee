using System;
using System.Xml.Serialization;

namespace Lorvara.CellbeamSerialization
{
    public class LorvaraCellBeamSerializableGUIDController
    {
        public static bool Suppress = false;


        /// <summary>
        /// When Suppress is set, every identifier becomes the same empty string so output stays
        /// reproducible.
        /// </summary>
        public static String GetSerializableGUID(String GUID)
        {
            if (Suppress)
            {
                return ""; // most could be null. but a bug in serializer damages Xmlwriter when it reads null.
            }
            return GUID;
        }
    }
}
