/*
 * Returns the caller's method name, read from stack trace frame 1.
 */
using System.Diagnostics;

namespace Lorvara.Core.Utility
{
    public class LorvaraReflectionHelper
    {
        public static string GetCallerName()
        {
            return new StackTrace().GetFrame(1).GetMethod().Name;
        }
    }
}
