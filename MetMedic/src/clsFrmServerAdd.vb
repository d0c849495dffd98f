''' <summary>
''' The Add Server dialog: Ok fills MainModule.NewServer (name, description, IP, port) when the IP
''' and port are valid; Cancel leaves IP and Port 0, so the caller adds nothing.
''' </summary>
Public Class clsFrmServerAdd
    Inherits System.Windows.Forms.Form

    Friend WithEvents TxtName As New TextBox
    Friend WithEvents TxtDescription As New TextBox
    Friend WithEvents TxtIp As New TextBox
    Friend WithEvents TxtPort As New TextBox
    Friend WithEvents BtnOk As New Button
    Friend WithEvents BtnCancel As New Button

    Public Sub New()
        MyBase.New()
        Dim Captions() As String = {"Name:", "Description:", "IP:", "Port:"}
        ' Captions and Boxes are parallel arrays, so index i lays out one row 28 pixels below the
        ' last. Each label sits 3 pixels lower than its box. For example, the IP row (i = 2) puts
        ' its label at y 67 and its box at y 64.
        Dim Boxes() As TextBox = {TxtName, TxtDescription, TxtIp, TxtPort}
        For i As Integer = 0 To 3
            Controls.Add(New Label With {.Text = Captions(i), .Location = New Point(8, 11 + i * 28), .Size = New Size(72, 20)})
            Boxes(i).Location = New Point(84, 8 + i * 28)
            Boxes(i).Size = New Size(216, 20)
            Boxes(i).TabIndex = i
            Controls.Add(Boxes(i))
        Next
        ' Five characters fit "65535", but the range itself is checked only in BtnOk_Click.
        TxtPort.MaxLength = 5
        BtnOk.Text = "Ok"
        BtnOk.Location = New Point(144, 122)
        BtnCancel.Text = "Cancel"
        BtnCancel.Location = New Point(226, 122)
        ' Only Cancel carries a DialogResult, so it closes the dialog without touching NewServer.
        ' Ok relies on its Click handler, which can keep the form open on bad input.
        BtnCancel.DialogResult = DialogResult.Cancel
        Controls.Add(BtnOk)
        Controls.Add(BtnCancel)
        AcceptButton = BtnOk
        CancelButton = BtnCancel
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(310, 154)
        Text = "Add Server"
    End Sub

    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        Dim Port As Integer
        ' OrElse stops at the first failed test, so the port is parsed only when the IP passes.
        ' "0" and "70000" are rejected. "65535" passes and is stored as -1.
        If Not CheckIP(TxtIp.Text) OrElse Not Integer.TryParse(TxtPort.Text, Port) OrElse Port < 1 OrElse Port > 65535 Then
            MessageBox.Show("Enter an IP as four numbers 0-255 separated by dots, and a port 1-65535.", "Add Server", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        NewServer.Name = TxtName.Text
        NewServer.Description = TxtDescription.Text
        NewServer.IP = SwitchIp(TxtIp.Text)
        ' Port is a Short: ports above 32767 are kept as their two's-complement pattern.
        NewServer.Port = CShort(If(Port > 32767, Port - 65536, Port))
        ' OK is set only after all four fields are stored, so a caller seeing OK can read
        ' NewServer.
        DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
