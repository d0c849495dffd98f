''' <summary>
''' Dialog that collects a start and end IPv4 address as eight three-digit octet boxes, plus a block
''' value and a description, and hands them on as one formatted text line. KeyPressed filters typing
''' in the octet boxes, and each box's TextChanged handler clamps a full three-digit entry to 0–255
''' through ProcessByte and moves focus to the next box. The chain runs start octets, then end
''' octets, then the block box, then the description. The OK click checks that every numeric box is
''' filled, builds the line and passes it to IpFilterDataBase.AddItem before closing.
''' </summary>
Public Class clsFrmIpFilterAdd

    Public Sub New()
        MyBase.New()

        InitializeComponent()

        ' Only the eight octet boxes get the key filter, so TxtBlock accepts any characters; that
        ' is why the OK handler runs its value through ProcessByte again.
        AddHandler TxtIpStart1.KeyPress, AddressOf KeyPressed
        AddHandler TxtIpStart2.KeyPress, AddressOf KeyPressed
        AddHandler TxtIpStart3.KeyPress, AddressOf KeyPressed
        AddHandler TxtIpStart4.KeyPress, AddressOf KeyPressed
        AddHandler TxtIpEnd1.KeyPress, AddressOf KeyPressed
        AddHandler TxtIpEnd2.KeyPress, AddressOf KeyPressed
        AddHandler TxtIpEnd3.KeyPress, AddressOf KeyPressed
        AddHandler TxtIpEnd4.KeyPress, AddressOf KeyPressed

    End Sub

    Private Sub TxtIpStart1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIpStart1.TextChanged

        ' Clamping waits until three characters are typed, so one- or two-digit octets (at most
        ' 99) are never clamped here. For example, typing "300" becomes "255" and focus jumps to
        ' the second start octet.
        If TxtIpStart1.Text.Length = 3 Then

            TxtIpStart1.Text = ProcessByte(TxtIpStart1.Text)
            TxtIpStart2.Focus()

        End If

    End Sub

    Private Sub TxtIpStart2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIpStart2.TextChanged

        If TxtIpStart2.Text.Length = 3 Then

            TxtIpStart2.Text = ProcessByte(TxtIpStart2.Text)
            TxtIpStart3.Focus()

        End If

    End Sub

    Private Sub TxtIpStart3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIpStart3.TextChanged

        If TxtIpStart3.Text.Length = 3 Then

            TxtIpStart3.Text = ProcessByte(TxtIpStart3.Text)
            TxtIpStart4.Focus()

        End If

    End Sub


    Private Sub TxtIpStart4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIpStart4.TextChanged

        If TxtIpStart4.Text.Length = 3 Then

            TxtIpStart4.Text = ProcessByte(TxtIpStart4.Text)
            TxtIpEnd1.Focus()

        End If

    End Sub

    Private Sub KeyPressed(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)

        Dim CharPressed As Integer

        ' The character code is compared with Keys values whose numbers match ASCII: Back is 8,
        ' Delete is 46 (the code for '.'), and D0–D9 are 48–57.
        CharPressed = Asc(e.KeyChar)

        'Backspace
        If CharPressed = Keys.Back Then

            'Backspace with no text tabs back to last frame
            If sender.text.length = 0 Then
                ' With the box already empty, backspace moves focus to the previous control in tab
                ' order, so the user can back up across octets.
                Me.SelectNextControl(sender, False, True, False, False)
            End If

            'period
        ElseIf CharPressed = Keys.Delete Then

            'tab to next frame
            e.Handled = True
            ' Typing '.' is swallowed and acts as a tab, so a dotted address can be typed straight
            ' through.
            Me.SelectNextControl(sender, True, True, False, False)

            'only accept numbers
        ElseIf CharPressed > Keys.D9 OrElse CharPressed < Keys.D0 Then

            ' Every other character, control codes included, is discarded, leaving only digits.
            e.Handled = True

        End If

    End Sub

    ''' <summary>
    ''' Returns "000" for a negative value or for text CInt cannot convert (such as "abc" in
    ''' TxtBlock) and "255" for anything above 255. Any other value is returned unchanged, so "042"
    ''' stays "042".
    ''' </summary>
    Private Function ProcessByte(ByVal InByte As String) As String

        Try

            Select Case CInt(InByte)

                Case Is < 0

                    Return "000"

                Case Is > 255

                    Return "255"

                Case Else

                    Return InByte

            End Select

        Catch

            Return "000"

        End Try


    End Function

    Private Sub TxtIpEnd1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIpEnd1.TextChanged

        If TxtIpEnd1.Text.Length = 3 Then

            TxtIpEnd1.Text = ProcessByte(TxtIpEnd1.Text)
            TxtIpEnd2.Focus()

        End If

    End Sub

    Private Sub TxtIpEnd2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIpEnd2.TextChanged

        If TxtIpEnd2.Text.Length = 3 Then

            TxtIpEnd2.Text = ProcessByte(TxtIpEnd2.Text)
            TxtIpEnd3.Focus()

        End If

    End Sub

    Private Sub TxtIpEnd3_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIpEnd3.TextChanged

        If TxtIpEnd3.Text.Length = 3 Then

            TxtIpEnd3.Text = ProcessByte(TxtIpEnd3.Text)
            TxtIpEnd4.Focus()

        End If

    End Sub

    Private Sub TxtIpEnd4_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtIpEnd4.TextChanged

        If TxtIpEnd4.Text.Length = 3 Then

            TxtIpEnd4.Text = ProcessByte(TxtIpEnd4.Text)
            ' The last end octet hands focus to the block box, which follows the same
            ' three-character clamp-and-advance rule.
            TxtBlock.Focus()

        End If

    End Sub

    Private Sub TxtBlock_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TxtBlock.TextChanged

        If TxtBlock.Text.Length = 3 Then

            TxtBlock.Text = ProcessByte(TxtBlock.Text)
            TxtDescription.Focus()

        End If

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOk.Click

        ' All nine numeric boxes must be non-empty or the click does nothing and the form stays
        ' open. The description may be empty.
        If TxtIpStart1.Text.Equals("") Or _
            TxtIpStart2.Text.Equals("") Or _
            TxtIpStart3.Text.Equals("") Or _
            TxtIpStart4.Text.Equals("") Or _
            TxtIpEnd1.Text.Equals("") Or _
            TxtIpEnd2.Text.Equals("") Or _
            TxtIpEnd3.Text.Equals("") Or _
            TxtIpEnd4.Text.Equals("") Or _
            TxtBlock.Text.Equals("") Then

            Exit Sub

        End If

        Dim CurLine As String

        ' Each octet is given a "00" prefix and passed to MyRight with a width of 3. The line
        ' takes the form "SSS.SSS.SSS.SSS - EEE.EEE.EEE.EEE , BBB , description".
        CurLine = MyRight("00" & TxtIpStart1.Text, 3) & "." & _
                  MyRight("00" & TxtIpStart2.Text, 3) & "." & _
                  MyRight("00" & TxtIpStart3.Text, 3) & "." & _
                  MyRight("00" & TxtIpStart4.Text, 3) & " - "

        CurLine = CurLine & MyRight("00" & TxtIpEnd1.Text, 3) & "." & _
                            MyRight("00" & TxtIpEnd2.Text, 3) & "." & _
                            MyRight("00" & TxtIpEnd3.Text, 3) & "." & _
                            MyRight("00" & TxtIpEnd4.Text, 3) & " , "

        CurLine = CurLine & ProcessByte(MyRight("00" & TxtBlock.Text, 3)) & " , " & TxtDescription.Text

        IpFilterDataBase.AddItem(CurLine)
        Me.Close()

    End Sub

    Private Sub BtnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click

        ' Closes without adding anything.
        Me.Close()

    End Sub

End Class
