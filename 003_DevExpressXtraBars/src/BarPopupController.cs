/*
 * Remembers which form was active and which control had focus just before a popup opens, and gives
 * activation and focus back to them once it closes. PopupShowing has to run before PopupClosed for
 * each popup, since the two fields are the only state shared between them; they are cleared after
 * each restore.
 */
namespace DevExpress.XtraBars {
    using System.Windows.Forms;
    using DevExpress.XtraEditors.Controls;
    using DevExpress.Utils;
    using DevExpress.Utils.Win;
    using DevExpress.Utils.Win.Hook;
    using DevExpress.XtraBars.Helpers;
    using DevExpress.XtraEditors;

    /// <summary>
    /// BarPopupController class
    /// </summary>
    internal class BarPopupController : WinPopupController {
        BarManager manager;
        Form prevActiveForm = null;
        Control prevFocusedControl = null;
        internal BarPopupController(BarManager manager) {
            this.manager = manager;
        }
        public BarManager Manager { get { return manager; } }
        public override void PopupClosed(IPopupControl popup) {
            // Raises the manager's focus lock while focus is moved back; the finally block lowers
            // it again even if activation throws.
            Manager.SelectionInfo.internalFocusLock ++;
            try {
                if(prevActiveForm != null && !prevActiveForm.Disposing && prevActiveForm.Visible) {
                    prevActiveForm.Activate();
                    if(prevFocusedControl != null && !prevFocusedControl.Disposing && prevFocusedControl.Visible) {
                        prevActiveForm.ActiveControl = prevFocusedControl;
                    }
                }
                prevActiveForm = null;
                prevFocusedControl = null;
            }
            finally {
                Manager.SelectionInfo.internalFocusLock -- ;
            }
        }
        public override void PopupShowing(IPopupControl popup) {
            prevFocusedControl = null;
            // ActiveForm is null when no form of this application is active, and then nothing is
            // restored on close.
            prevActiveForm = Form.ActiveForm;
            if(prevActiveForm != null) {
                prevFocusedControl = prevActiveForm.ActiveControl;
            }
        }
    }	
}
