<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmReleases
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LnkLink As System.Windows.Forms.LinkLabel
    Friend WithEvents LblTitle As System.Windows.Forms.Label
    Friend WithEvents LblDescription As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents TxtPath As System.Windows.Forms.TextBox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmReleases))
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LnkLink = New System.Windows.Forms.LinkLabel()
        Me.LblTitle = New System.Windows.Forms.Label()
        Me.LblDescription = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.TxtPath = New System.Windows.Forms.TextBox()
        Me.Splitter1 = New System.Windows.Forms.Splitter()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ListView1
        '
        Me.ListView1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.Location = New System.Drawing.Point(0, 68)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(580, 340)
        Me.ListView1.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.ListView1, "Double click on a entry to launch the url")
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Title"
        Me.ColumnHeader1.Width = 298
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Link"
        Me.ColumnHeader2.Width = 289
        '
        'Button1
        '
        Me.Button1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Button1.Location = New System.Drawing.Point(740, 4)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(52, 20)
        Me.Button1.TabIndex = 2
        Me.Button1.Text = "Go!"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(4, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Title:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(4, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 16)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Link:"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(4, 36)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 16)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Description:"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LnkLink
        '
        Me.LnkLink.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LnkLink.Location = New System.Drawing.Point(72, 20)
        Me.LnkLink.Name = "LnkLink"
        Me.LnkLink.Size = New System.Drawing.Size(508, 16)
        Me.LnkLink.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.LnkLink, "Click this link to launch its url")
        '
        'LblTitle
        '
        Me.LblTitle.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblTitle.Location = New System.Drawing.Point(72, 4)
        Me.LblTitle.Name = "LblTitle"
        Me.LblTitle.Size = New System.Drawing.Size(508, 16)
        Me.LblTitle.TabIndex = 8
        '
        'LblDescription
        '
        Me.LblDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LblDescription.Location = New System.Drawing.Point(72, 36)
        Me.LblDescription.Name = "LblDescription"
        Me.LblDescription.Size = New System.Drawing.Size(508, 28)
        Me.LblDescription.TabIndex = 9
        '
        'TreeView1
        '
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.FullRowSelect = True
        Me.TreeView1.ImageIndex = -1
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Nodes.AddRange(New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("-FileSharing News", New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("""Slyck.com Filesharing News"" http://www.slyck.com/slyckrss.xml"), New System.Windows.Forms.TreeNode("""p2pnet.net News"" http://p2pnet.net/p2p.rss")}), New System.Windows.Forms.TreeNode("""Slashdot.org: News for nerds"" http://www.slashdot.org/slashdot.rdf"), New System.Windows.Forms.TreeNode("-Yahoo! News", New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("""Top Stories"" http://rss.news.yahoo.com/rss/topstories"), New System.Windows.Forms.TreeNode("""U.S"": http://rss.news.yahoo.com/rss/us"), New System.Windows.Forms.TreeNode("""World"" http://rss.news.yahoo.com/rss/world"), New System.Windows.Forms.TreeNode("""Business"" http://rss.news.yahoo.com/rss/business"), New System.Windows.Forms.TreeNode("""Technology"" http://rss.news.yahoo.com/rss/tech", New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("""Internet"" http://rss.news.yahoo.com/rss/internet"), New System.Windows.Forms.TreeNode("""Personal Technology"" http://rss.news.yahoo.com/rss/personaltech"), New System.Windows.Forms.TreeNode("""Wireless & Mobile"" http://rss.news.yahoo.com/rss/wireless"), New System.Windows.Forms.TreeNode("""Linux & Open Source"" http://rss.news.yahoo.com/rss/linux "), New System.Windows.Forms.TreeNode("""Software"" http://rss.news.yahoo.com/rss/software "), New System.Windows.Forms.TreeNode("""Enterprise"" http://rss.news.yahoo.com/rss/enterprise "), New System.Windows.Forms.TreeNode("""Apple/Macintosh"" http://rss.news.yahoo.com/rss/applecomputer "), New System.Windows.Forms.TreeNode("Node17")}), New System.Windows.Forms.TreeNode("""Politics"" http://rss.news.yahoo.com/rss/politics"), New System.Windows.Forms.TreeNode("""Elections"" http://rss.news.yahoo.com/rss/elections"), New System.Windows.Forms.TreeNode("""Sports"" http://rss.news.yahoo.com/rss/sports"), New System.Windows.Forms.TreeNode("""Entertainment"" http://rss.news.yahoo.com/rss/entertainment"), New System.Windows.Forms.TreeNode("""Health"" http://rss.news.yahoo.com/rss/health"), New System.Windows.Forms.TreeNode("""Oddly Enough"" http://rss.news.yahoo.com/rss/oddlyenough"), New System.Windows.Forms.TreeNode("""Science"" http://rss.news.yahoo.com/rss/science"), New System.Windows.Forms.TreeNode("""Opinion/Editoria"": http://rss.news.yahoo.com/rss/oped"), New System.Windows.Forms.TreeNode("""Most Emailed"" http://rss.news.yahoo.com/rss/mostemailed"), New System.Windows.Forms.TreeNode("""Highest Rated"" http://rss.news.yahoo.com/rss/highestrated"), New System.Windows.Forms.TreeNode("""Most Viewed"" http://rss.news.yahoo.com/rss/mostviewed")}), New System.Windows.Forms.TreeNode("-MSDN News Feeds", New System.Windows.Forms.TreeNode() {New System.Windows.Forms.TreeNode("""MSDN Just Published (all recently released technical content)"" http://msdn.microsoft.com/rss.xml"), New System.Windows.Forms.TreeNode(""".NET Framework"" http://msdn.microsoft.com/netframework/rss.xml"), New System.Windows.Forms.TreeNode("""ASP.NET"" http://msdn.microsoft.com/asp.net/rss.xml"), New System.Windows.Forms.TreeNode("""FrontPage"" http://msdn.microsoft.com/office/frontpage/rss.xml"), New System.Windows.Forms.TreeNode("""Longhorn"" http://msdn.microsoft.com/longhorn/rss.xml"), New System.Windows.Forms.TreeNode("""Mobile and Embedded"" http://msdn.microsoft.com/mobility/rss.xml"), New System.Windows.Forms.TreeNode("""Office"" http://msdn.microsoft.com/office/rss.xml"), New System.Windows.Forms.TreeNode("""Security"" http://msdn.microsoft.com/security/rss.xml"), New System.Windows.Forms.TreeNode("""Visual Basic"" http://msdn.microsoft.com/vbasic/rss.xml"), New System.Windows.Forms.TreeNode("""Visual C#"" http://msdn.microsoft.com/vcsharp/rss.xml"), New System.Windows.Forms.TreeNode("""Visual C++"" http://msdn.microsoft.com/visualc/rss.xml"), New System.Windows.Forms.TreeNode("""Visual FoxPro"" http://msdn.microsoft.com/vfoxpro/rss.xml"), New System.Windows.Forms.TreeNode("""Visual J#"" http://msdn.microsoft.com/vjsharp/rss.xml"), New System.Windows.Forms.TreeNode("""Visual Studio"" http://msdn.microsoft.com/vstudio/rss.xml"), New System.Windows.Forms.TreeNode("""Web Services"" http://msdn.microsoft.com/webservices/rss.xml"), New System.Windows.Forms.TreeNode("""Windows Embedded"" http://msdn.microsoft.com/embedded/rss.xml")})})
        Me.TreeView1.SelectedImageIndex = -1
        Me.TreeView1.Size = New System.Drawing.Size(204, 410)
        Me.TreeView1.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.TreeView1, "Click to select an entry and send it to the path box. Double click to download/vi" & _
                "ew item.")
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.TreeView1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 28)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(204, 410)
        Me.Panel1.TabIndex = 12
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.ListView1)
        Me.Panel2.Controls.Add(Me.LblDescription)
        Me.Panel2.Controls.Add(Me.LblTitle)
        Me.Panel2.Controls.Add(Me.LnkLink)
        Me.Panel2.Controls.Add(Me.Label3)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(212, 28)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(584, 410)
        Me.Panel2.TabIndex = 13
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.TxtPath)
        Me.Panel3.Controls.Add(Me.Button1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(796, 28)
        Me.Panel3.TabIndex = 14
        '
        'TxtPath
        '
        Me.TxtPath.Location = New System.Drawing.Point(4, 4)
        Me.TxtPath.Name = "TxtPath"
        Me.TxtPath.Size = New System.Drawing.Size(732, 20)
        Me.TxtPath.TabIndex = 3
        Me.TxtPath.Text = "-Select a link below or type a url here"
        '
        'Splitter1
        '
        Me.Splitter1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Splitter1.Location = New System.Drawing.Point(204, 28)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(8, 410)
        Me.Splitter1.TabIndex = 15
        Me.Splitter1.TabStop = False
        '
        'frmReleases
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(796, 438)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel3)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(608, 404)
        Me.Name = "frmReleases"
        Me.Text = "Rdf/Xml/Rss News Viewer!"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
