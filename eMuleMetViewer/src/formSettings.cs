/*
 * Settings dialog that copies the shared HlpMain.Settings into its controls on load and writes
 * them back only when Ok is clicked, so Cancel leaves the settings as they were. Each combo box
 * index is cast directly to and from an enum, so the item order in the designer lists must match
 * the enum order.
 */
using System;
using System.Windows.Forms;
using System.Text;

namespace eMuleMetViewer {
	public partial class formSettings : Form {
		public formSettings() {
			InitializeComponent();
		}
		private void formSettings_Load(object sender, EventArgs e) {
			chkDateTimeAsLocalTime.Checked = HlpMain.Settings.DateTimeAsLocalTime;
			// An enum value outside the combo box's item range makes this assignment throw
			// ArgumentOutOfRangeException.
			cmbEncoding.SelectedIndex = (int) HlpMain.Settings.ExportCsv.Encoding;
			cmbCellSeparator.SelectedIndex = (int) HlpMain.Settings.ExportCsv.CellSeparator;
			cmbStringBoundary.SelectedIndex = (int) HlpMain.Settings.ExportCsv.StringBoundary;
			// A stored value of 1 selects the user-defined format, and any other value falls back
			// to the OLE date. The handler is called directly so the text box's enabled state is
			// set even if no CheckedChanged event fires.
			Int32 i = HlpMain.Settings.ExportCsv.DateTimeFormat;
			if ( i == 1 ) {
				rbDateTimeUser.Checked = true;
				rbDateTimeUser_CheckedChanged ( sender, e );
			}
			else {
				rbDateTimeOLE.Checked = true;
				rbDateTimeOLE_CheckedChanged ( sender, e );
			}
			// The user format is loaded in either mode, so it is kept while the text box is
			// disabled.
			txtDateTimeUser.Text = HlpMain.Settings.ExportCsv.DateTimeUserFormat;
		}

		private void btnOk_Click(object sender, EventArgs e) {
			HlpMain.Settings.DateTimeAsLocalTime = chkDateTimeAsLocalTime.Checked;
			HlpMain.Settings.ExportCsv.Encoding = (HlpMain.EEncoding) cmbEncoding.SelectedIndex;
			HlpMain.Settings.ExportCsv.CellSeparator = (HlpMain.ECellSeparator) cmbCellSeparator.SelectedIndex;
			HlpMain.Settings.ExportCsv.StringBoundary = (HlpMain.EStringBoundary) cmbStringBoundary.SelectedIndex;
			// Stores 1 or 0, matching the test made on load.
			if ( rbDateTimeUser.Checked ) {
				HlpMain.Settings.ExportCsv.DateTimeFormat = 1;
			}
			else {
				HlpMain.Settings.ExportCsv.DateTimeFormat = 0;
			}
			HlpMain.Settings.ExportCsv.DateTimeUserFormat = txtDateTimeUser.Text;
		}

		private void rbDateTimeOLE_CheckedChanged(object sender, EventArgs e) {
			lblDateTimeUser.Enabled = false;
			txtDateTimeUser.Enabled = false;
		}

		private void rbDateTimeUser_CheckedChanged(object sender, EventArgs e) {
			lblDateTimeUser.Enabled = true;
			txtDateTimeUser.Enabled = true;
		}
	}
}
