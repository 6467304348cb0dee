using System;

namespace Lorvara.CellbeamSerialization
{
    public class LorvaraCellBeamDateTimeController
    {
        public static bool Suppress = false;


        /// <summary>
        /// When Suppress is set, every date is replaced with one fixed value so output can be
        /// compared across runs.
        /// </summary>
        public static DateTime GetDateTime(DateTime dateTime)
        {
            if (Suppress)
            {
                // DateTime.MinValue will not serializable into xml since the test : 
                // http://www.w3.org/TR/2004/REC-xmlschema-2-20041028/#dateDefaults 
                // "i.e. 1=='0001' (not '1'), and mimimum date is '0001-01-01T00:00:00.000Z' (Year, month and day cannot be ‘0000-00-00’    )  
                // 
                // Inside XmlSerializer SentXmlStart() and SendPrimitives() will throw exception if the timeStamp has been outputted into the XmlWriter 
                // while it failed. Then the XmlTextWriter will be messed up. 
                // We have to use the minimum Serializable Date to write xml.
   
                return new DateTime(1, 1, 1);
            }
            // With Suppress off, the date passes through unchanged.
            return dateTime;
        }
    }
}
