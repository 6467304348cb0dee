/*
 * Implements the output log with methods that all do nothing, so a caller needing a log can pass
 * the shared Instance and every Clear and PrintOut call, with any format arguments, is discarded.
 */
using System.Drawing;

namespace Lorvara.Core.Output
{
    public class LorvaraNullOutputLog : ILorvaraOutputLog
    {
        public static LorvaraNullOutputLog Instance = new LorvaraNullOutputLog();

        public void Clear()
        {
        }

        public void PrintOut(string str)
        {
        }

        public void PrintOut(string str, params object[] objs)
        {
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
    }
}
