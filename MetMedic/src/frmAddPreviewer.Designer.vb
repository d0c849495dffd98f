Partial Class frmAddPreviewer
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents BtnOk As System.Windows.Forms.Button
    Friend WithEvents BtnCancel As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GrpDetails As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents BtnRemoveExtension As System.Windows.Forms.Button
    Friend WithEvents BtnAddExtension As System.Windows.Forms.Button
    Friend WithEvents TxtExtension As System.Windows.Forms.TextBox
    Friend WithEvents TxtComments As System.Windows.Forms.TextBox
    Friend WithEvents TxtCommand As System.Windows.Forms.TextBox
    Friend WithEvents TxtProgramName As System.Windows.Forms.TextBox
    Friend WithEvents TxtProgramPath As System.Windows.Forms.TextBox
    Friend WithEvents LbExtensions As System.Windows.Forms.ListBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnLocateFile As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents CmbPreset As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAddPreviewer))
        Me.BtnOk = New System.Windows.Forms.Button
        Me.BtnCancel = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.BtnRemoveExtension = New System.Windows.Forms.Button
        Me.BtnAddExtension = New System.Windows.Forms.Button
        Me.TxtExtension = New System.Windows.Forms.TextBox
        Me.TxtComments = New System.Windows.Forms.TextBox
        Me.TxtCommand = New System.Windows.Forms.TextBox
        Me.LbExtensions = New System.Windows.Forms.ListBox
        Me.GrpDetails = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.TxtProgramPath = New System.Windows.Forms.TextBox
        Me.BtnLocateFile = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.TxtProgramName = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.CmbPreset = New System.Windows.Forms.ComboBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.GrpDetails.SuspendLayout()
        Me.SuspendLayout()
        '
        'BtnOk
        '
        Me.BtnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnOk.Location = New System.Drawing.Point(516, 291)
        Me.BtnOk.Name = "BtnOk"
        Me.BtnOk.Size = New System.Drawing.Size(75, 20)
        Me.BtnOk.TabIndex = 9
        Me.BtnOk.Text = "Ok"
        '
        'BtnCancel
        '
        Me.BtnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnCancel.Location = New System.Drawing.Point(596, 291)
        Me.BtnCancel.Name = "BtnCancel"
        Me.BtnCancel.Size = New System.Drawing.Size(75, 20)
        Me.BtnCancel.TabIndex = 10
        Me.BtnCancel.Text = "Cancel"
        '
        'BtnRemoveExtension
        '
        Me.BtnRemoveExtension.Location = New System.Drawing.Point(272, 96)
        Me.BtnRemoveExtension.Name = "BtnRemoveExtension"
        Me.BtnRemoveExtension.Size = New System.Drawing.Size(60, 20)
        Me.BtnRemoveExtension.TabIndex = 14
        Me.BtnRemoveExtension.Text = "Remove"
        Me.ToolTip1.SetToolTip(Me.BtnRemoveExtension, "Remove selected item from the below list.")
        '
        'BtnAddExtension
        '
        Me.BtnAddExtension.Location = New System.Drawing.Point(208, 96)
        Me.BtnAddExtension.Name = "BtnAddExtension"
        Me.BtnAddExtension.Size = New System.Drawing.Size(60, 20)
        Me.BtnAddExtension.TabIndex = 13
        Me.BtnAddExtension.Text = "Add"
        Me.ToolTip1.SetToolTip(Me.BtnAddExtension, "Add extension(s) to the list below. They will be trimmed, and have the dot's remov" & _
                "ed if present.")
        '
        'TxtExtension
        '
        Me.TxtExtension.Location = New System.Drawing.Point(88, 100)
        Me.TxtExtension.Name = "TxtExtension"
        Me.TxtExtension.Size = New System.Drawing.Size(120, 20)
        Me.TxtExtension.TabIndex = 12
        Me.TxtExtension.Text = ""
        Me.ToolTip1.SetToolTip(Me.TxtExtension, "Extensions supported by this file. You can enter more than 1 at once, by using | " & _
                "(pipe) as a delimiter. ie ""avi|mpg|mpeg"" etc..")
        '
        'TxtComments
        '
        Me.TxtComments.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtComments.Location = New System.Drawing.Point(340, 120)
        Me.TxtComments.Multiline = True
        Me.TxtComments.Name = "TxtComments"
        Me.TxtComments.Size = New System.Drawing.Size(320, 132)
        Me.TxtComments.TabIndex = 7
        Me.TxtComments.Text = ""
        Me.ToolTip1.SetToolTip(Me.TxtComments, "Comments about the previewer. These are only visible in the options dialog.")
        '
        'TxtCommand
        '
        Me.TxtCommand.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtCommand.Location = New System.Drawing.Point(116, 68)
        Me.TxtCommand.Name = "TxtCommand"
        Me.TxtCommand.Size = New System.Drawing.Size(544, 20)
        Me.TxtCommand.TabIndex = 6
        Me.TxtCommand.Text = "%filename%"
        Me.ToolTip1.SetToolTip(Me.TxtCommand, "Command mask. This is appended to the program path/file above. The default %filen" & _
                "ame% string is replaced with the path + name of the part file. You can also use " & _
                "%localfilename%, which is replaced with the final name for this download. Basica" & _
                "lly.")
        '
        'LbExtensions
        '
        Me.LbExtensions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.LbExtensions.Location = New System.Drawing.Point(20, 124)
        Me.LbExtensions.Name = "LbExtensions"
        Me.LbExtensions.Size = New System.Drawing.Size(316, 121)
        Me.LbExtensions.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.LbExtensions, "List of extensions supported by this program.")
        '
        'GrpDetails
        '
        Me.GrpDetails.Controls.Add(Me.TxtCommand)
        Me.GrpDetails.Controls.Add(Me.LbExtensions)
        Me.GrpDetails.Controls.Add(Me.BtnRemoveExtension)
        Me.GrpDetails.Controls.Add(Me.TxtComments)
        Me.GrpDetails.Controls.Add(Me.Label3)
        Me.GrpDetails.Controls.Add(Me.TxtProgramPath)
        Me.GrpDetails.Controls.Add(Me.BtnLocateFile)
        Me.GrpDetails.Controls.Add(Me.TxtExtension)
        Me.GrpDetails.Controls.Add(Me.Label5)
        Me.GrpDetails.Controls.Add(Me.BtnAddExtension)
        Me.GrpDetails.Controls.Add(Me.Label2)
        Me.GrpDetails.Controls.Add(Me.TxtProgramName)
        Me.GrpDetails.Controls.Add(Me.Label1)
        Me.GrpDetails.Controls.Add(Me.Label4)
        Me.GrpDetails.Location = New System.Drawing.Point(4, 28)
        Me.GrpDetails.Name = "GrpDetails"
        Me.GrpDetails.Size = New System.Drawing.Size(668, 260)
        Me.GrpDetails.TabIndex = 16
        Me.GrpDetails.TabStop = False
        Me.GrpDetails.Text = "Details"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Command:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtProgramPath
        '
        Me.TxtProgramPath.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtProgramPath.Location = New System.Drawing.Point(116, 20)
        Me.TxtProgramPath.Name = "TxtProgramPath"
        Me.TxtProgramPath.Size = New System.Drawing.Size(512, 20)
        Me.TxtProgramPath.TabIndex = 0
        Me.TxtProgramPath.Text = ""
        '
        'BtnLocateFile
        '
        Me.BtnLocateFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BtnLocateFile.Image = CType(resources.GetObject("BtnLocateFile.Image"), System.Drawing.Image)
        Me.BtnLocateFile.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.BtnLocateFile.Location = New System.Drawing.Point(632, 20)
        Me.BtnLocateFile.Name = "BtnLocateFile"
        Me.BtnLocateFile.Size = New System.Drawing.Size(28, 20)
        Me.BtnLocateFile.TabIndex = 1
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(16, 100)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 16)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "Extensions:"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 20)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Program Location:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'TxtProgramName
        '
        Me.TxtProgramName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TxtProgramName.Location = New System.Drawing.Point(116, 44)
        Me.TxtProgramName.Name = "TxtProgramName"
        Me.TxtProgramName.Size = New System.Drawing.Size(544, 20)
        Me.TxtProgramName.TabIndex = 2
        Me.TxtProgramName.Text = ""
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 16)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Program Name:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(340, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Comments:"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CmbPreset
        '
        Me.CmbPreset.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CmbPreset.Items.AddRange(New Object() {"VideoLan Client", "AviPreview", "WinAmp", "WinIso", "IsoBuster"})
        Me.CmbPreset.Location = New System.Drawing.Point(404, 4)
        Me.CmbPreset.Name = "CmbPreset"
        Me.CmbPreset.Size = New System.Drawing.Size(268, 21)
        Me.CmbPreset.TabIndex = 17
        Me.CmbPreset.Text = "Select a preset here ->"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(4, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(388, 16)
        Me.Label6.TabIndex = 18
        Me.Label6.Text = "Either directly enter details, or select a Preset and locate the program below."
        '
        'frmAddPreviewer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(676, 316)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.CmbPreset)
        Me.Controls.Add(Me.GrpDetails)
        Me.Controls.Add(Me.BtnCancel)
        Me.Controls.Add(Me.BtnOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.SizableToolWindow
        Me.MinimumSize = New System.Drawing.Size(424, 232)
        Me.Name = "frmAddPreviewer"
        Me.Text = "frmAddPreviewer"
        Me.GrpDetails.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
