Partial Class clsFrmKnownMetEditor

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TxtFileName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TxtTrans As System.Windows.Forms.TextBox
    Friend WithEvents TxtReq As System.Windows.Forms.TextBox
    Friend WithEvents TxtAcc As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GrpStats As System.Windows.Forms.GroupBox
    Friend WithEvents BtnApply As System.Windows.Forms.Button
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents LbUnknown As System.Windows.Forms.ListBox
    Friend WithEvents LbPh As System.Windows.Forms.ListBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents LvTags As System.Windows.Forms.ListView
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(clsFrmKnownMetEditor))
        Me.TxtFileName = New System.Windows.Forms.TextBox
        Me.BtnApply = New System.Windows.Forms.Button
        Me.BtnOk = New System.Windows.Forms.Button
        Me.BtnCancel = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TxtTrans = New System.Windows.Forms.TextBox
        Me.TxtReq = New System.Windows.Forms.TextBox
        Me.TxtAcc = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.GrpStats = New System.Windows.Forms.GroupBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.LbPh = New System.Windows.Forms.ListBox
        Me.LbUnknown = New System.Windows.Forms.ListBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.LvTags = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.GrpStats.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TxtFileName
        '
        Me.TxtFileName.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtFileName.Location = New System.Drawing.Point(72, 4)
        Me.TxtFileName.Name = "TxtFileName"
        Me.TxtFileName.Size = New System.Drawing.Size(648, 20)
        Me.TxtFileName.TabIndex = 0
        Me.TxtFileName.Text = ""
        '
        'BtnApply
        '
        Me.BtnApply.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnApply.Location = New System.Drawing.Point(572, 341)
        Me.BtnApply.Name = "BtnApply"
        Me.BtnApply.Size = New System.Drawing.Size(76, 20)
        Me.BtnApply.TabIndex = 1
        Me.BtnApply.Text = "Apply"
        '
        'BtnOk
        '
        Me.BtnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOk.Location = New System.Drawing.Point(656, 329)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(76, 20)
        Me.BtnOk.TabIndex = 2
        Me.BtnOk.Text = "Ok"
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.Location = New System.Drawing.Point(656, 357)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(76, 20)
        Me.BtnCancel.TabIndex = 3
        Me.BtnCancel.Text = "Cancel"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "FileName:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(4, 325)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(498, 52)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "You have the power to MESS something up here. Make sure you brought you brain al" & _
        "ong with you.."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TxtTrans
        '
        Me.TxtTrans.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtTrans.Location = New System.Drawing.Point(76, 16)
        Me.TxtTrans.Name = "TxtTrans"
        Me.TxtTrans.Size = New System.Drawing.Size(636, 20)
        Me.TxtTrans.TabIndex = 6
        Me.TxtTrans.Text = ""
        '
        'TxtReq
        '
        Me.TxtReq.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtReq.Location = New System.Drawing.Point(76, 40)
        Me.TxtReq.Name = "TxtReq"
        Me.TxtReq.Size = New System.Drawing.Size(636, 20)
        Me.TxtReq.TabIndex = 7
        Me.TxtReq.Text = ""
        '
        'TxtAcc
        '
        Me.TxtAcc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtAcc.Location = New System.Drawing.Point(76, 64)
        Me.TxtAcc.Name = "TxtAcc"
        Me.TxtAcc.Size = New System.Drawing.Size(636, 20)
        Me.TxtAcc.TabIndex = 8
        Me.TxtAcc.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(4, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 16)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Accepted:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(4, 44)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 16)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Requests:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(4, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 16)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Transferred:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GrpStats
        '
        Me.GrpStats.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GrpStats.Controls.Add(Me.TxtAcc)
        Me.GrpStats.Controls.Add(Me.Label5)
        Me.GrpStats.Controls.Add(Me.TxtReq)
        Me.GrpStats.Controls.Add(Me.Label4)
        Me.GrpStats.Controls.Add(Me.TxtTrans)
        Me.GrpStats.Controls.Add(Me.Label3)
        Me.GrpStats.Location = New System.Drawing.Point(4, 28)
        Me.GrpStats.Name = "GrpStats"
        Me.GrpStats.Size = New System.Drawing.Size(716, 92)
        Me.GrpStats.TabIndex = 12
        Me.GrpStats.TabStop = False
        Me.GrpStats.Text = "Stats"
        '
        'TabControl1
        '
        Me.TabControl1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(732, 321)
        Me.TabControl1.TabIndex = 13
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.TxtFileName)
        Me.TabPage1.Controls.Add(Me.GrpStats)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(724, 295)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General Info"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.LvTags)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.LbPh)
        Me.TabPage2.Controls.Add(Me.LbUnknown)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(724, 295)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Tag Info"
        '
        'LbPh
        '
        Me.LbPh.HorizontalScrollbar = True
        Me.LbPh.Location = New System.Drawing.Point(592, 20)
        Me.LbPh.Name = "LbPh"
        Me.LbPh.Size = New System.Drawing.Size(128, 264)
        Me.LbPh.TabIndex = 2
        '
        'LbUnknown
        '
        Me.LbUnknown.HorizontalScrollbar = True
        Me.LbUnknown.Location = New System.Drawing.Point(276, 20)
        Me.LbUnknown.Name = "LbUnknown"
        Me.LbUnknown.Size = New System.Drawing.Size(312, 264)
        Me.LbUnknown.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(4, 4)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(268, 16)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "Special Tags"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(276, 4)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(312, 16)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "Non special tags"
        '
        'LvTags
        '
        Me.LvTags.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.LvTags.Location = New System.Drawing.Point(4, 20)
        Me.LvTags.Name = "LvTags"
        Me.LvTags.Size = New System.Drawing.Size(272, 272)
        Me.LvTags.TabIndex = 5
        Me.LvTags.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Tag"
        Me.ColumnHeader1.Width = 148
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Description"
        Me.ColumnHeader2.Width = 119
        '
        'clsFrmKnownMetEditor
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(734, 382)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.BtnApply)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(670, 280)
        Me.Name = "clsFrmKnownMetEditor"
        Me.ShowInTaskbar = False
        Me.Text = "FrmKnownMetEditor"
        Me.GrpStats.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
