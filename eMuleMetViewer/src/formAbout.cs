/*
 * Fills an About dialog at load time from the version resource of the running assembly's file, and
 * opens either the website or a pre-addressed mail message through the shell. The Close button
 * closes the form. Both link handlers catch any failure to start the shell process and show an
 * error box instead of letting the exception escape.
 */
using System;
using System.Reflection;
using System.IO;
using System.Diagnostics;
using System.Windows.Forms;

namespace eMuleMetViewer {
	public partial class formAbout : Form {
		#region methods
		#region public

		#region constructor
		public formAbout() {
			InitializeComponent();
		}
		#endregion constructor
		#endregion public
		#region private
		private void formAbout_Load ( Object sender, EventArgs e ) {
			FileInfo oFile = new FileInfo ( Assembly.GetExecutingAssembly().Location );
			FileVersionInfo oFileVersion = FileVersionInfo.GetVersionInfo ( oFile.FullName );
			this.Text = "About " + oFileVersion.ProductName;
			this.lblProdName.Text = oFileVersion.ProductName;
			this.lblDesc.Text = oFileVersion.Comments;
			this.lblVersion.Text = "Version " + oFileVersion.ProductVersion;
			this.lblCopy.Text = oFileVersion.LegalCopyright;
		}
		private void btnClose_Click(Object sender, EventArgs e) {
			this.Close();
		}
		#endregion private
		#endregion methods
		#region eventHandlers
		private void lnkWebsite_LinkClicked(Object sender, LinkLabelLinkClickedEventArgs e) {
			try {
				Process p = new Process();
				p.StartInfo.FileName = "http://www.viewer.example/";
				// With shell execution the system picks the default handler for the URL scheme.
				// Any exception, such as no registered handler, lands in the catch below.
				p.StartInfo.UseShellExecute = true;
				p.Start();
			} catch {
				MessageBox.Show(
					this,
					"Your default web-browser can't be opened.",
					"Default web-browser not found",
					MessageBoxButtons.OK, MessageBoxIcon.Error);
			}
		}
		private void lnkEMail_LinkClicked(Object sender, LinkLabelLinkClickedEventArgs e) {
			try {
				FileInfo oFile = new FileInfo( Assembly.GetExecutingAssembly().Location );
				FileVersionInfo oFileVersion = FileVersionInfo.GetVersionInfo( oFile.FullName );
				Process p = new Process();
				String sSubject = String.Format( "{0} {1}", oFileVersion.ProductName, oFileVersion.ProductVersion );
				// UrlEncode turns spaces into "+", which a mailto subject would show literally.
				// Replacing them gives proper escapes, e.g. "A 1.0" becomes "A+1.0" and then
				// "A%201.0".
				sSubject = System.Web.HttpUtility.UrlEncode( sSubject ).Replace( "+", "%20" );
				p.StartInfo.FileName = "mailto:info@viewer.example?subject=" + sSubject;
				p.StartInfo.UseShellExecute = true;
				p.Start();
			} catch {
				MessageBox.Show(
					this,
					"Your default mail-client can't be opened.",
					"Default mail-client not found",
					MessageBoxButtons.OK, MessageBoxIcon.Error );
			}
		}
		#endregion eventHandlers
	}
}
