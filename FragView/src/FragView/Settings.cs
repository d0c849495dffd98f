/*
 * Builds the preferences dialog in code with fixed pixel bounds and fills its controls from
 * FragGlobal.Global and FragView.SaveDir when it is constructed. The OK click handler copies them
 * back. Both buttons carry a DialogResult, so either one closes the dialog when it is shown
 * modally. Only OK's handler writes anything, so Cancel, Escape or the close box leave the shared
 * state as it was. The folder button only edits the text box, and OK then takes that text as
 * typed.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace FragView
{
    /// <summary>
    /// The preferences dialog: the four switches in FragGlobal.Global and the capture folder
    /// FragView.SaveDir. They are changed only when the dialog closes with OK.
    /// </summary>
    public class Settings : Form
    {
        private CheckBox chkIgnore = new CheckBox();
        private CheckBox chkNoext = new CheckBox();
        private CheckBox chkFeedback = new CheckBox();
        private CheckBox chkFullapp = new CheckBox();
        private TextBox txtSaveDir = new TextBox();
        private Button btnSaveDir = new Button();
        private Button btnOK = new Button();
        private Button btnCancel = new Button();

        public Settings()
        {
            this.Text = "Preferences";
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.ShowInTaskbar = false;
            this.StartPosition = FormStartPosition.CenterParent;
            this.ClientSize = new Size(400, 200);

            chkIgnore.Text = "Suppress script errors";
            chkNoext.Text = "Allow navigation from the page";
            chkFeedback.Text = "Play a sound after a capture";
            chkFullapp.Text = "Capture the whole window (else the browser pane)";
            CheckBox[] boxes = { chkIgnore, chkNoext, chkFeedback, chkFullapp };
            for (int i = 0; i < boxes.Length; i++)
            {
                // Stacks the boxes 26 pixels apart from y = 12: the fourth (i = 3) sits at y = 90
                // and ends at 112, above the folder row at 120.
                boxes[i].SetBounds(12, 12 + i * 26, 376, 22);
                this.Controls.Add(boxes[i]);
            }
            Label lblSaveDir = new Label();
            lblSaveDir.Text = "Capture folder:";
            lblSaveDir.SetBounds(12, 122, 90, 20);
            txtSaveDir.SetBounds(104, 120, 250, 20);
            btnSaveDir.Text = "...";
            btnSaveDir.SetBounds(358, 119, 30, 22);
            btnSaveDir.Click += new EventHandler(btnSaveDir_Click);
            btnOK.Text = "OK";
            // Setting DialogResult makes a click close the modal dialog with OK; btnOK_Click is
            // still raised for that click, and that handler is what saves the values.
            btnOK.DialogResult = DialogResult.OK;
            btnOK.SetBounds(232, 164, 75, 24);
            btnOK.Click += new EventHandler(btnOK_Click);
            btnCancel.Text = "Cancel";
            btnCancel.DialogResult = DialogResult.Cancel;
            btnCancel.SetBounds(313, 164, 75, 24);
            this.Controls.AddRange(new Control[] { lblSaveDir, txtSaveDir, btnSaveDir, btnOK, btnCancel });
            // Enter presses OK and Escape presses Cancel.
            this.AcceptButton = btnOK;
            this.CancelButton = btnCancel;

            // The controls show the values that are current when the dialog is constructed, not
            // when it is shown.
            chkIgnore.Checked = FragGlobal.Global.ignore;
            chkNoext.Checked = FragGlobal.Global.noext;
            chkFeedback.Checked = FragGlobal.Global.feedback;
            chkFullapp.Checked = FragGlobal.Global.fullapp;
            txtSaveDir.Text = FragView.SaveDir;
        }

        private void btnSaveDir_Click(object sender, EventArgs e)
        {
            FolderBrowserDialog dlg = new FolderBrowserDialog();
            dlg.Description = "Select the capture folder";
            // Browsing starts from whatever folder the text box holds.
            dlg.SelectedPath = txtSaveDir.Text;
            // A cancelled browse leaves the text unchanged.
            if (dlg.ShowDialog() == DialogResult.OK)
            {
                txtSaveDir.Text = dlg.SelectedPath;
            }
        }

        /// <summary>
        /// Copies each switch and the folder text as they stand; the text is not checked against
        /// the disk.
        /// </summary>
        private void btnOK_Click(object sender, EventArgs e)
        {
            FragGlobal.Global.ignore = chkIgnore.Checked;
            FragGlobal.Global.noext = chkNoext.Checked;
            FragGlobal.Global.feedback = chkFeedback.Checked;
            FragGlobal.Global.fullapp = chkFullapp.Checked;
            FragView.SaveDir = txtSaveDir.Text;
        }
    }
}
