/*
 * Shows a fixed usage and credit text in a modal dialog: the constructor builds the designer-laid
 * controls and then replaces the placeholder label texts, and the OK button closes the dialog.
 */
using System;
using System.Windows.Forms;

namespace GigaView
{
    public partial class About : Form
    {
        public About()
        {
            // Must run first, since it creates the labels; setting their text before this would
            // hit null fields.
            this.InitializeComponent();
            this.lblTitle.Text = "GigaView 1.2 - Copyright 2010, Alex Morgan - IXSARIX Digital Forensic Laboratories";
            // The label sizes itself to this text, so each embedded newline starts a new row
            // within the group box.
            this.lblDescription.Text = "Use your forensic analysis software to copy/unerase or extract all of the chatlogs from your suspects computer.\n" +
                                        "These can be in a series of subfolders, or all together in a single folder.\n\n" +
                                        "Use GigaView to browse to the folder and click 'Process'. The single output file will contain all the chat sessions.\n\n"+
                                        "GigaView gives you the option to output the encoded date in the formats described by the two buttons. \n"+
                                        "As the output will be a 'Tab Seperated Values' (TSV) file, you can open this directly in Excel.\n\n"+
                                        "The numeric date format will assit in sorting the chats into chronological order, although Excel may try to assist\n"+
                                        "you and format them differently! Simply select the date column and 'format cells' | 'date' to select Year, followed\n"+
                                        "by Month followed by day to get the most helpful representation for sorting.";
        }
        private void btnOK_Click(object sender, EventArgs e)
        {
            // Because the main window opens this form with ShowDialog, closing it returns control
            // to that window.
            this.Close();
        }

    }
}
