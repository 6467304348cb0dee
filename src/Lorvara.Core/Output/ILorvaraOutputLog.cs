using System.Drawing;
namespace Lorvara.Core.Output
{
    /// <summary>
    /// A generic interface that represents a generic object that logs output to certain target
    /// It is used to log any events generates whether in text format (e.g. calculation results, notes, errors..etc) or even used as a generic window to log images (e.g. PC section images)
    /// </summary>
    public interface ILorvaraOutputLog
    {
        /// <summary>
        /// Log target for text and images; the overloads add font style, colour and format
        /// arguments.
        /// </summary>
        void Clear();
        void PrintOut(string str);
        /// <summary>
        /// objs are format arguments applied to str.
        /// </summary>
        void PrintOut(string str, params object[] objs);
        void PrintOut(string str, FontStyle fontstyle, params object[] objs);
        void PrintOut(string str, FontStyle fontstyle, Color color, params object[] objs);
        void PrintOut(string str, Color color, params object[] objs);
    }
}
