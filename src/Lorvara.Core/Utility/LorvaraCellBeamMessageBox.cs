/*
 * Wraps the Windows Forms message box so callers can silence it: while Suspend is set, no dialog
 * appears and DummyResults is returned. The overloads that take an id ignore the id and the extra
 * data, and the answer-returning ones lead to the five-argument text overload. Every method is
 * virtual so a subclass can replace the dialogs.
 */
using System.Windows.Forms;

namespace Lorvara.Core.Utility
{
    public class LorvaraCellBeamMessageBox
    {
        /// <summary>
        /// Message ids for the id overloads. This class does not act on them; the web subclass
        /// does.
        /// </summary>
        public const int Undefined = -1;
        public const int AutomationMsg = 1000;
        public const int AutomationInfilMsg = 1001;
        public const int AutomationElongMsg = 1002;
        public const int AutomationStiffMsg = 1003;
        public const int AutomationLoadMsg = 1004;

        public const int TopFlangeNone = 2004;

        public const int AnalysisFailure = 3000;

        public bool Suspend = false;
        /// <summary>
        /// The answer returned while Suspend is true; it starts as DialogResult.None.
        /// </summary>
        public DialogResult DummyResults;

        public virtual DialogResult Show(int id, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultbuttom, params object[] data)
        {
            return Show(text, caption, buttons, icon, defaultbuttom);
        }
        public virtual DialogResult Show(int id, string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon)
        {
            return Show(text, caption, buttons, icon, MessageBoxDefaultButton.Button1);
        }

        public virtual DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon)
        {
            return Show(text, caption, buttons, icon, MessageBoxDefaultButton.Button1);
        }
        public virtual DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon, MessageBoxDefaultButton defaultbuttom)
        {
            if (!Suspend)
                return MessageBox.Show(text, caption, buttons, icon, defaultbuttom);
            return DummyResults;
        }

        public virtual void Show(int id, string str, string caption, params object[] data)
        {
            if (Suspend)
                return;

            // Error messages return nothing to the caller. The box is owned by
            // LorvaraCellBeamHelper.MainForm when that is set, and has no owner otherwise.
            if (LorvaraCellBeamHelper.MainForm != null)
                MessageBox.Show(LorvaraCellBeamHelper.MainForm, str, caption, MessageBoxButtons.OK, MessageBoxIcon.Error);
            else
                MessageBox.Show(str, caption, MessageBoxButtons.OK, MessageBoxIcon.Error);
        }

    }
}
