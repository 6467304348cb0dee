/*
 * Replaces the dialogs with a delegate. The id overloads answer the automation questions Yes by
 * themselves and hand everything else to Callback, without checking Suspend or showing a
 * MessageBox.
 */
using System;
using System.Windows.Forms;

namespace Lorvara.Core.Utility
{
    public class LorvaraCellBeamWebMessageBox : LorvaraCellBeamMessageBox
    {
        public Func<int, string, string, MessageBoxButtons, MessageBoxIcon, object[], DialogResult> Callback;

        public override DialogResult Show(int id, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon)
        {
            return Show(id, text, caption, buttons, icon, MessageBoxDefaultButton.Button1);
        }
        public override DialogResult Show(int id, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultbuttom, params object[] data)
        {
            // Ids 1001 to 1004 are answered Yes without the callback; AutomationMsg (1000) and any
            // other id still reach it.
            if (id == AutomationInfilMsg || id == AutomationElongMsg || id == AutomationLoadMsg || id == AutomationStiffMsg)
                return DialogResult.Yes;
            // With no callback set, the answer is DialogResult.None.
            if (Callback == null)
                return DialogResult.None;
            return Callback(id, text, caption, buttons, icon, data);
        }

        /// <summary>
        /// Overloads without an id are refused here. The five-argument text overload is not
        /// overridden, so it still behaves as in the base class.
        /// </summary>
        public override DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon)
        {
            throw new NotSupportedException();
        }

        public override void Show(int id, string str, string caption, params object[] data)
        {
            // Passes OK and Error to the callback and discards its answer.
            Callback(id, str, caption, MessageBoxButtons.OK, MessageBoxIcon.Error, data);
        }
    }

}
