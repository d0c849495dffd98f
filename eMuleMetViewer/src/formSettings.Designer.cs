using System;

namespace eMuleMetViewer
{
	partial class formSettings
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
			this.cmbEncoding = new System.Windows.Forms.ComboBox();
			this.lblEncoding = new System.Windows.Forms.Label();
			this.btnCancel = new System.Windows.Forms.Button();
			this.btnOk = new System.Windows.Forms.Button();
			this.chkDateTimeAsLocalTime = new System.Windows.Forms.CheckBox();
			this.grpExportCsv = new System.Windows.Forms.GroupBox();
			this.rbDateTimeUser = new System.Windows.Forms.RadioButton();
			this.rbDateTimeOLE = new System.Windows.Forms.RadioButton();
			this.txtDateTimeUser = new System.Windows.Forms.TextBox();
			this.lblDateTimeUser = new System.Windows.Forms.Label();
			this.cmbStringBoundary = new System.Windows.Forms.ComboBox();
			this.lblStringBoundary = new System.Windows.Forms.Label();
			this.cmbCellSeparator = new System.Windows.Forms.ComboBox();
			this.lblCellSeparator = new System.Windows.Forms.Label();
			this.grpExportCsv.SuspendLayout();
			this.SuspendLayout();
			// 
			// cmbEncoding
			// 
			this.cmbEncoding.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cmbEncoding.FormattingEnabled = true;
			this.cmbEncoding.Items.AddRange(new object[] {
									"ANSI",
									"ASCII",
									"UTF-7",
									"UTF-8",
									"UTF-32",
									"Unicode",
									"Unicode Big-Endian"});
			this.cmbEncoding.Location = new System.Drawing.Point(177, 18);
			this.cmbEncoding.Name = "cmbEncoding";
			this.cmbEncoding.Size = new System.Drawing.Size(132, 21);
			this.cmbEncoding.TabIndex = 0;
			// 
			// lblEncoding
			// 
			this.lblEncoding.AutoSize = true;
			this.lblEncoding.Location = new System.Drawing.Point(6, 21);
			this.lblEncoding.Name = "lblEncoding";
			this.lblEncoding.Size = new System.Drawing.Size(106, 13);
			this.lblEncoding.TabIndex = 1;
			this.lblEncoding.Text = "Export file encoding:";
			// 
			// btnCancel
			// 
			this.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
			this.btnCancel.Location = new System.Drawing.Point(222, 207);
			this.btnCancel.Name = "btnCancel";
			this.btnCancel.Size = new System.Drawing.Size(105, 24);
			this.btnCancel.TabIndex = 2;
			this.btnCancel.Text = "Cancel";
			this.btnCancel.UseVisualStyleBackColor = true;
			// 
			// btnOk
			// 
			this.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK;
			this.btnOk.Location = new System.Drawing.Point(114, 207);
			this.btnOk.Name = "btnOk";
			this.btnOk.Size = new System.Drawing.Size(105, 24);
			this.btnOk.TabIndex = 2;
			this.btnOk.Text = "Ok";
			this.btnOk.UseVisualStyleBackColor = true;
			this.btnOk.Click += new System.EventHandler(this.btnOk_Click);
			// 
			// chkDateTimeAsLocalTime
			// 
			this.chkDateTimeAsLocalTime.AutoSize = true;
			this.chkDateTimeAsLocalTime.Location = new System.Drawing.Point(9, 9);
			this.chkDateTimeAsLocalTime.Name = "chkDateTimeAsLocalTime";
			this.chkDateTimeAsLocalTime.Size = new System.Drawing.Size(265, 17);
			this.chkDateTimeAsLocalTime.TabIndex = 3;
			this.chkDateTimeAsLocalTime.Text = "Use local time instead of UTC for date/time values";
			this.chkDateTimeAsLocalTime.UseVisualStyleBackColor = true;
			// 
			// grpExportCsv
			// 
			this.grpExportCsv.Controls.Add(this.rbDateTimeUser);
			this.grpExportCsv.Controls.Add(this.rbDateTimeOLE);
			this.grpExportCsv.Controls.Add(this.txtDateTimeUser);
			this.grpExportCsv.Controls.Add(this.lblDateTimeUser);
			this.grpExportCsv.Controls.Add(this.cmbStringBoundary);
			this.grpExportCsv.Controls.Add(this.lblStringBoundary);
			this.grpExportCsv.Controls.Add(this.cmbCellSeparator);
			this.grpExportCsv.Controls.Add(this.lblCellSeparator);
			this.grpExportCsv.Controls.Add(this.cmbEncoding);
			this.grpExportCsv.Controls.Add(this.lblEncoding);
			this.grpExportCsv.Location = new System.Drawing.Point(9, 33);
			this.grpExportCsv.Name = "grpExportCsv";
			this.grpExportCsv.Size = new System.Drawing.Size(318, 165);
			this.grpExportCsv.TabIndex = 4;
			this.grpExportCsv.TabStop = false;
			this.grpExportCsv.Text = "Export";
			// 
			// rbDateTimeUser
			// 
			this.rbDateTimeUser.AutoSize = true;
			this.rbDateTimeUser.Location = new System.Drawing.Point(9, 117);
			this.rbDateTimeUser.Name = "rbDateTimeUser";
			this.rbDateTimeUser.Size = new System.Drawing.Size(211, 17);
			this.rbDateTimeUser.TabIndex = 5;
			this.rbDateTimeUser.TabStop = true;
			this.rbDateTimeUser.Text = "Use user-defined date and time format";
			this.rbDateTimeUser.UseVisualStyleBackColor = true;
			this.rbDateTimeUser.CheckedChanged += new System.EventHandler(this.rbDateTimeUser_CheckedChanged);
			// 
			// rbDateTimeOLE
			// 
			this.rbDateTimeOLE.AutoSize = true;
			this.rbDateTimeOLE.Location = new System.Drawing.Point(9, 96);
			this.rbDateTimeOLE.Name = "rbDateTimeOLE";
			this.rbDateTimeOLE.Size = new System.Drawing.Size(148, 17);
			this.rbDateTimeOLE.TabIndex = 4;
			this.rbDateTimeOLE.TabStop = true;
			this.rbDateTimeOLE.Text = "Use OLE Automation date";
			this.rbDateTimeOLE.UseVisualStyleBackColor = true;
			this.rbDateTimeOLE.CheckedChanged += new System.EventHandler(this.rbDateTimeOLE_CheckedChanged);
			// 
			// txtDateTimeUser
			// 
			this.txtDateTimeUser.Location = new System.Drawing.Point(177, 135);
			this.txtDateTimeUser.Name = "txtDateTimeUser";
			this.txtDateTimeUser.Size = new System.Drawing.Size(132, 21);
			this.txtDateTimeUser.TabIndex = 3;
			// 
			// lblDateTimeUser
			// 
			this.lblDateTimeUser.AutoSize = true;
			this.lblDateTimeUser.Location = new System.Drawing.Point(24, 138);
			this.lblDateTimeUser.Name = "lblDateTimeUser";
			this.lblDateTimeUser.Size = new System.Drawing.Size(131, 13);
			this.lblDateTimeUser.TabIndex = 2;
			this.lblDateTimeUser.Text = "User-defined time format:";
			// 
			// cmbStringBoundary
			// 
			this.cmbStringBoundary.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cmbStringBoundary.FormattingEnabled = true;
			this.cmbStringBoundary.Items.AddRange(new object[] {
									"Double quote ( \" )",
									"Single quote ( \' )"});
			this.cmbStringBoundary.Location = new System.Drawing.Point(177, 66);
			this.cmbStringBoundary.Name = "cmbStringBoundary";
			this.cmbStringBoundary.Size = new System.Drawing.Size(132, 21);
			this.cmbStringBoundary.TabIndex = 0;
			// 
			// lblStringBoundary
			// 
			this.lblStringBoundary.AutoSize = true;
			this.lblStringBoundary.Location = new System.Drawing.Point(6, 69);
			this.lblStringBoundary.Name = "lblStringBoundary";
			this.lblStringBoundary.Size = new System.Drawing.Size(137, 13);
			this.lblStringBoundary.TabIndex = 1;
			this.lblStringBoundary.Text = "String boundary character:";
			// 
			// cmbCellSeparator
			// 
			this.cmbCellSeparator.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.cmbCellSeparator.FormattingEnabled = true;
			this.cmbCellSeparator.Items.AddRange(new object[] {
									"Semikolon ( ; )",
									"Comma ( , )",
									"Colon ( : )",
									"Tabulator",
									"Space",
									"Pipe ( | )"});
			this.cmbCellSeparator.Location = new System.Drawing.Point(177, 42);
			this.cmbCellSeparator.Name = "cmbCellSeparator";
			this.cmbCellSeparator.Size = new System.Drawing.Size(132, 21);
			this.cmbCellSeparator.TabIndex = 0;
			// 
			// lblCellSeparator
			// 
			this.lblCellSeparator.AutoSize = true;
			this.lblCellSeparator.Location = new System.Drawing.Point(6, 45);
			this.lblCellSeparator.Name = "lblCellSeparator";
			this.lblCellSeparator.Size = new System.Drawing.Size(127, 13);
			this.lblCellSeparator.TabIndex = 1;
			this.lblCellSeparator.Text = "Cell separator character:";
			// 
			// formSettings
			// 
			this.AcceptButton = this.btnOk;
			this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
			this.CancelButton = this.btnCancel;
			this.ClientSize = new System.Drawing.Size(337, 241);
			this.Controls.Add(this.grpExportCsv);
			this.Controls.Add(this.chkDateTimeAsLocalTime);
			this.Controls.Add(this.btnOk);
			this.Controls.Add(this.btnCancel);
			this.Font = new System.Drawing.Font("Tahoma", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Name = "formSettings";
			this.ShowIcon = false;
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
			this.Text = "Settings";
			this.Load += new System.EventHandler(this.formSettings_Load);
			this.grpExportCsv.ResumeLayout(false);
			this.grpExportCsv.PerformLayout();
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
		private System.Windows.Forms.Label lblEncoding;
		private System.Windows.Forms.Button btnCancel;
		private System.Windows.Forms.Button btnOk;
		private System.Windows.Forms.ComboBox cmbEncoding;
		private System.Windows.Forms.CheckBox chkDateTimeAsLocalTime;
		private System.Windows.Forms.GroupBox grpExportCsv;
		private System.Windows.Forms.ComboBox cmbStringBoundary;
		private System.Windows.Forms.Label lblStringBoundary;
		private System.Windows.Forms.ComboBox cmbCellSeparator;
		private System.Windows.Forms.Label lblCellSeparator;
		private System.Windows.Forms.RadioButton rbDateTimeUser;
		private System.Windows.Forms.RadioButton rbDateTimeOLE;
		private System.Windows.Forms.TextBox txtDateTimeUser;
		private System.Windows.Forms.Label lblDateTimeUser;
		#endregion components
	}
}
