Partial Class clsFrmIpFilterAdd
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Private components As System.ComponentModel.IContainer
    Friend WithEvents TxtIpStart1 As System.Windows.Forms.TextBox
    Friend WithEvents TxtIpStart2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtIpStart3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtIpStart4 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents TxtIpEnd4 As System.Windows.Forms.TextBox
    Friend WithEvents TxtIpEnd3 As System.Windows.Forms.TextBox
    Friend WithEvents TxtIpEnd2 As System.Windows.Forms.TextBox
    Friend WithEvents TxtIpEnd1 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents TxtBlock As System.Windows.Forms.TextBox
    Friend WithEvents TxtDescription As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(clsFrmIpFilterAdd))
        Me.TxtIpStart1 = New System.Windows.Forms.TextBox
        Me.TxtIpStart2 = New System.Windows.Forms.TextBox
        Me.TxtIpStart3 = New System.Windows.Forms.TextBox
        Me.TxtIpStart4 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.TxtIpEnd4 = New System.Windows.Forms.TextBox
        Me.TxtIpEnd3 = New System.Windows.Forms.TextBox
        Me.TxtIpEnd2 = New System.Windows.Forms.TextBox
        Me.TxtIpEnd1 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.TxtBlock = New System.Windows.Forms.TextBox
        Me.TxtDescription = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.BtnOk = New System.Windows.Forms.Button
        Me.BtnCancel = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'TxtIpStart1
        '
        Me.TxtIpStart1.Location = New System.Drawing.Point(72, 4)
        Me.TxtIpStart1.MaxLength = 3
        Me.TxtIpStart1.Name = "TxtIpStart1"
        Me.TxtIpStart1.Size = New System.Drawing.Size(56, 20)
        Me.TxtIpStart1.TabIndex = 0
        Me.TxtIpStart1.Text = ""
        '
        'TxtIpStart2
        '
        Me.TxtIpStart2.Location = New System.Drawing.Point(136, 4)
        Me.TxtIpStart2.MaxLength = 3
        Me.TxtIpStart2.Name = "TxtIpStart2"
        Me.TxtIpStart2.Size = New System.Drawing.Size(56, 20)
        Me.TxtIpStart2.TabIndex = 1
        Me.TxtIpStart2.Text = ""
        '
        'TxtIpStart3
        '
        Me.TxtIpStart3.Location = New System.Drawing.Point(200, 4)
        Me.TxtIpStart3.MaxLength = 3
        Me.TxtIpStart3.Name = "TxtIpStart3"
        Me.TxtIpStart3.Size = New System.Drawing.Size(56, 20)
        Me.TxtIpStart3.TabIndex = 2
        Me.TxtIpStart3.Text = ""
        '
        'TxtIpStart4
        '
        Me.TxtIpStart4.Location = New System.Drawing.Point(264, 4)
        Me.TxtIpStart4.MaxLength = 3
        Me.TxtIpStart4.Name = "TxtIpStart4"
        Me.TxtIpStart4.Size = New System.Drawing.Size(56, 20)
        Me.TxtIpStart4.TabIndex = 3
        Me.TxtIpStart4.Text = ""
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(128, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(16, 20)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "."
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(192, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(16, 20)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "."
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(256, 4)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(16, 20)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "."
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(24, 8)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(44, 16)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Start Ip:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(24, 36)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(44, 16)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "End Ip:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtIpEnd4
        '
        Me.TxtIpEnd4.Location = New System.Drawing.Point(264, 32)
        Me.TxtIpEnd4.MaxLength = 3
        Me.TxtIpEnd4.Name = "TxtIpEnd4"
        Me.TxtIpEnd4.Size = New System.Drawing.Size(56, 20)
        Me.TxtIpEnd4.TabIndex = 7
        Me.TxtIpEnd4.Text = ""
        '
        'TxtIpEnd3
        '
        Me.TxtIpEnd3.Location = New System.Drawing.Point(200, 32)
        Me.TxtIpEnd3.MaxLength = 3
        Me.TxtIpEnd3.Name = "TxtIpEnd3"
        Me.TxtIpEnd3.Size = New System.Drawing.Size(56, 20)
        Me.TxtIpEnd3.TabIndex = 6
        Me.TxtIpEnd3.Text = ""
        '
        'TxtIpEnd2
        '
        Me.TxtIpEnd2.Location = New System.Drawing.Point(136, 32)
        Me.TxtIpEnd2.MaxLength = 3
        Me.TxtIpEnd2.Name = "TxtIpEnd2"
        Me.TxtIpEnd2.Size = New System.Drawing.Size(56, 20)
        Me.TxtIpEnd2.TabIndex = 5
        Me.TxtIpEnd2.Text = ""
        '
        'TxtIpEnd1
        '
        Me.TxtIpEnd1.Location = New System.Drawing.Point(72, 32)
        Me.TxtIpEnd1.MaxLength = 3
        Me.TxtIpEnd1.Name = "TxtIpEnd1"
        Me.TxtIpEnd1.Size = New System.Drawing.Size(56, 20)
        Me.TxtIpEnd1.TabIndex = 4
        Me.TxtIpEnd1.Text = ""
        '
        'Label6
        '
        Me.Label6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.Location = New System.Drawing.Point(256, 32)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(16, 20)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "."
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.Location = New System.Drawing.Point(192, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(16, 20)
        Me.Label7.TabIndex = 14
        Me.Label7.Text = "."
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.Location = New System.Drawing.Point(128, 32)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(16, 20)
        Me.Label8.TabIndex = 13
        Me.Label8.Text = "."
        '
        'TxtBlock
        '
        Me.TxtBlock.Location = New System.Drawing.Point(72, 60)
        Me.TxtBlock.MaxLength = 3
        Me.TxtBlock.Name = "TxtBlock"
        Me.TxtBlock.Size = New System.Drawing.Size(80, 20)
        Me.TxtBlock.TabIndex = 8
        Me.TxtBlock.Text = ""
        '
        'TxtDescription
        '
        Me.TxtDescription.Location = New System.Drawing.Point(72, 88)
        Me.TxtDescription.MaxLength = 255
        Me.TxtDescription.Name = "TxtDescription"
        Me.TxtDescription.Size = New System.Drawing.Size(456, 20)
        Me.TxtDescription.TabIndex = 9
        Me.TxtDescription.Text = ""
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(24, 64)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(44, 16)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "Block:"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(4, 92)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(64, 16)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "Description:"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'BtnOk
        '
        Me.BtnOk.Location = New System.Drawing.Point(404, 4)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(56, 20)
        Me.BtnOk.TabIndex = 10
        Me.BtnOk.Text = "OK"
        '
        'BtnCancel
        '
        Me.BtnCancel.Location = New System.Drawing.Point(464, 4)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(60, 20)
        Me.BtnCancel.TabIndex = 10
        Me.BtnCancel.Text = "Cancel"
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(156, 64)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(372, 16)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "<-- Set this below 127 to block, and above not to block."
        '
        'FrmIpFilterAdd
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(532, 109)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnOk)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.TxtDescription)
        Me.Controls.Add(Me.TxtBlock)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.TxtIpEnd4)
        Me.Controls.Add(Me.TxtIpEnd3)
        Me.Controls.Add(Me.TxtIpEnd2)
        Me.Controls.Add(Me.TxtIpEnd1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.TxtIpStart4)
        Me.Controls.Add(Me.TxtIpStart3)
        Me.Controls.Add(Me.TxtIpStart2)
        Me.Controls.Add(Me.TxtIpStart1)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmIpFilterAdd"
        Me.ShowInTaskbar = False
        Me.Text = "FrmIpFilterAdd"
        Me.ResumeLayout(False)

    End Sub

End Class
