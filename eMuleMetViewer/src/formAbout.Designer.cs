using System;

namespace eMuleMetViewer
{
	partial class formAbout
	{
		#region Windows Form Designer generated code
		#region dispose
		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if ( disposing && ( components != null ) ) {
				components.Dispose();
			}
			base.Dispose( disposing );
		}
		#endregion dispose

		#region InitializeComponent
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent() {
			System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager( typeof( formAbout ) );
			this.btnClose = new System.Windows.Forms.Button();
			this.lblProdName = new System.Windows.Forms.Label();
			this.lblDesc = new System.Windows.Forms.Label();
			this.lblVersion = new System.Windows.Forms.Label();
			this.lblCopy = new System.Windows.Forms.Label();
			this.lblRights = new System.Windows.Forms.Label();
			this.picIcon = new System.Windows.Forms.PictureBox();
			this.lnkEMail = new System.Windows.Forms.LinkLabel();
			this.lnkWebsite = new System.Windows.Forms.LinkLabel();
			this.lblEMail = new System.Windows.Forms.Label();
			this.lblWebsite = new System.Windows.Forms.Label();
			this.grpAuthor = new System.Windows.Forms.GroupBox();
			((System.ComponentModel.ISupportInitialize)(this.picIcon)).BeginInit();
			this.grpAuthor.SuspendLayout();
			this.SuspendLayout();
			// 
			// btnClose
			// 
			this.btnClose.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.btnClose.Image = global::eMuleMetViewer.Properties.Resources.Ok;
			this.btnClose.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft;
			this.btnClose.ImeMode = System.Windows.Forms.ImeMode.NoControl;
			this.btnClose.Location = new System.Drawing.Point(273, 171);
			this.btnClose.Name = "btnClose";
			this.btnClose.Size = new System.Drawing.Size(123, 24);
			this.btnClose.TabIndex = 5;
			this.btnClose.Text = "Close";
			this.btnClose.UseVisualStyleBackColor = true;
			this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
			// 
			// lblProdName
			// 
			this.lblProdName.AutoSize = true;
			this.lblProdName.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.lblProdName.Location = new System.Drawing.Point(66, 9);
			this.lblProdName.Name = "lblProdName";
			this.lblProdName.Size = new System.Drawing.Size(16, 13);
			this.lblProdName.TabIndex = 6;
			this.lblProdName.Text = "#";
			// 
			// lblDesc
			// 
			this.lblDesc.AutoSize = true;
			this.lblDesc.Location = new System.Drawing.Point(66, 24);
			this.lblDesc.Name = "lblDesc";
			this.lblDesc.Size = new System.Drawing.Size(15, 13);
			this.lblDesc.TabIndex = 7;
			this.lblDesc.Text = "#";
			// 
			// lblVersion
			// 
			this.lblVersion.AutoSize = true;
			this.lblVersion.Location = new System.Drawing.Point(66, 39);
			this.lblVersion.Name = "lblVersion";
			this.lblVersion.Size = new System.Drawing.Size(15, 13);
			this.lblVersion.TabIndex = 8;
			this.lblVersion.Text = "#";
			// 
			// lblCopy
			// 
			this.lblCopy.AutoSize = true;
			this.lblCopy.Location = new System.Drawing.Point(9, 63);
			this.lblCopy.Name = "lblCopy";
			this.lblCopy.Size = new System.Drawing.Size(164, 13);
			this.lblCopy.TabIndex = 9;
			this.lblCopy.Text = "Copyright © Jane Sample";
			// 
			// lblRights
			// 
			this.lblRights.AutoSize = true;
			this.lblRights.Location = new System.Drawing.Point(9, 78);
			this.lblRights.Name = "lblRights";
			this.lblRights.Size = new System.Drawing.Size(98, 13);
			this.lblRights.TabIndex = 10;
			this.lblRights.Text = "All rights reserved.";
			// 
			// picIcon
			// 
			this.picIcon.Image = ((System.Drawing.Image)(resources.GetObject( "picIcon.Image" )));
			this.picIcon.Location = new System.Drawing.Point(18, 15);
			this.picIcon.Name = "picIcon";
			this.picIcon.Size = new System.Drawing.Size(32, 32);
			this.picIcon.TabIndex = 11;
			this.picIcon.TabStop = false;
			// 
			// lnkEMail
			// 
			this.lnkEMail.ActiveLinkColor = System.Drawing.SystemColors.ControlDarkDark;
			this.lnkEMail.AutoSize = true;
			this.lnkEMail.DisabledLinkColor = System.Drawing.SystemColors.ControlDarkDark;
			this.lnkEMail.LinkColor = System.Drawing.SystemColors.ControlText;
			this.lnkEMail.Location = new System.Drawing.Point(114, 33);
			this.lnkEMail.Name = "lnkEMail";
			this.lnkEMail.Size = new System.Drawing.Size(74, 13);
			this.lnkEMail.TabIndex = 19;
			this.lnkEMail.TabStop = true;
			this.lnkEMail.Text = "info@viewer.example";
			this.lnkEMail.VisitedLinkColor = System.Drawing.SystemColors.ControlText;
			this.lnkEMail.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.lnkEMail_LinkClicked);
			// 
			// lnkWebsite
			// 
			this.lnkWebsite.ActiveLinkColor = System.Drawing.SystemColors.ControlDarkDark;
			this.lnkWebsite.AutoSize = true;
			this.lnkWebsite.DisabledLinkColor = System.Drawing.SystemColors.ControlDarkDark;
			this.lnkWebsite.LinkColor = System.Drawing.SystemColors.ControlText;
			this.lnkWebsite.Location = new System.Drawing.Point(114, 18);
			this.lnkWebsite.Name = "lnkWebsite";
			this.lnkWebsite.Size = new System.Drawing.Size(74, 13);
			this.lnkWebsite.TabIndex = 18;
			this.lnkWebsite.TabStop = true;
			this.lnkWebsite.Text = "www.viewer.example";
			this.lnkWebsite.VisitedLinkColor = System.Drawing.SystemColors.ControlText;
			this.lnkWebsite.LinkClicked += new System.Windows.Forms.LinkLabelLinkClickedEventHandler(this.lnkWebsite_LinkClicked);
			// 
			// lblEMail
			// 
			this.lblEMail.AutoSize = true;
			this.lblEMail.Location = new System.Drawing.Point(9, 33);
			this.lblEMail.Name = "lblEMail";
			this.lblEMail.Size = new System.Drawing.Size(39, 13);
			this.lblEMail.TabIndex = 17;
			this.lblEMail.Text = "E-mail:";
			// 
			// lblWebsite
			// 
			this.lblWebsite.AutoSize = true;
			this.lblWebsite.Location = new System.Drawing.Point(9, 18);
			this.lblWebsite.Name = "lblWebsite";
			this.lblWebsite.Size = new System.Drawing.Size(50, 13);
			this.lblWebsite.TabIndex = 16;
			this.lblWebsite.Text = "Website:";
			// 
			// grpAuthor
			// 
			this.grpAuthor.Controls.Add(this.lblWebsite);
			this.grpAuthor.Controls.Add(this.lnkEMail);
			this.grpAuthor.Controls.Add(this.lblEMail);
			this.grpAuthor.Controls.Add(this.lnkWebsite);
			this.grpAuthor.Location = new System.Drawing.Point(9, 99);
			this.grpAuthor.Name = "grpAuthor";
			this.grpAuthor.Size = new System.Drawing.Size(387, 57);
			this.grpAuthor.TabIndex = 20;
			this.grpAuthor.TabStop = false;
			this.grpAuthor.Text = "Author";
			// 
			// formAbout
			// 
			this.AcceptButton = this.btnClose;
			this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
			this.CancelButton = this.btnClose;
			this.ClientSize = new System.Drawing.Size(406, 205);
			this.Controls.Add(this.grpAuthor);
			this.Controls.Add(this.picIcon);
			this.Controls.Add(this.lblRights);
			this.Controls.Add(this.lblCopy);
			this.Controls.Add(this.lblVersion);
			this.Controls.Add(this.lblDesc);
			this.Controls.Add(this.lblProdName);
			this.Controls.Add(this.btnClose);
			this.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "formAbout";
			this.ShowIcon = false;
			this.ShowInTaskbar = false;
			this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "About";
			this.Load += new System.EventHandler(this.formAbout_Load);
			((System.ComponentModel.ISupportInitialize)(this.picIcon)).EndInit();
			this.grpAuthor.ResumeLayout(false);
			this.grpAuthor.PerformLayout();
			this.ResumeLayout(false);
			this.PerformLayout();

		}
		#endregion InitializeComponent
		#endregion Windows Form Designer generated code
		#region components
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.IContainer components = null;
		private System.Windows.Forms.Button btnClose;
		private System.Windows.Forms.Label lblProdName;
		private System.Windows.Forms.Label lblDesc;
		private System.Windows.Forms.Label lblVersion;
		private System.Windows.Forms.Label lblCopy;
		private System.Windows.Forms.Label lblRights;
		private System.Windows.Forms.PictureBox picIcon;
		private System.Windows.Forms.LinkLabel lnkEMail;
		private System.Windows.Forms.LinkLabel lnkWebsite;
		private System.Windows.Forms.Label lblEMail;
		private System.Windows.Forms.Label lblWebsite;
		private System.Windows.Forms.GroupBox grpAuthor;
		#endregion components
	}
}
