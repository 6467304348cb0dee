/*
 * Declares delegate signatures for change notifications and for asking a handler to answer a
 * message with a dialog choice.
 */
using System.Windows.Forms;

namespace Lorvara.Core
{
  public class LorvaraCommDelegates
  {
    public delegate void LorvaraChangeEventHandler(object sender, LorvaraChangeEventArgs e);

    public delegate DialogResult LorvaraWhatToDoEventHandler(int id, string message, string title, MessageBoxButtons buttons, MessageBoxIcon icon);
  }
}
