/*
 * An output log that writes formatted lines to a text file. StartLoging opens the file,
 * overwriting it, and must run before PrintOut with arguments, the only overload that writes.
 * FinishLoging closes the file. The other members accept their input and drop it.
 */
using System;
using System.Drawing;
using System.IO;
using Lorvara.Core.Output;

namespace Lorvara.Core.Utility
{
    public class LorvaraFileLog : ILorvaraOutputLog
    {
        /// <summary>
        /// A single shared instance, so every caller that uses it writes through the same writer.
        /// </summary>
        public static LorvaraFileLog Instance = new LorvaraFileLog();
        System.IO.StreamWriter writer;

        #region OutputLogger Members
        public void Clear()
        {

        }

        public void PrintOut(string str)
        {

        }
        public void PrintOut(string str, params object[] objs)
        {
            writer.WriteLine(String.Format(str, objs));
        }
        public void PrintOut(string str, FontStyle fontstyle, params object[] objs)
        {

        }
        public void PrintOut(string str, FontStyle fontstyle, Color color, params object[] objs)
        {

        }
        public void PrintOut(string str, Color color, params object[] objs)
        {

        }
        #endregion
        public void StartLoging(string fileName)
        {
            writer = new System.IO.StreamWriter(fileName,false);
        }
        public void FinishLoging()
        {
            writer.Close();
        }
    }

}
