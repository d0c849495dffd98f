''' <summary>
''' Animates a bug picture that wanders across the screen as its own small form. Load sets a random
''' start point and heading and starts a 100 ms timer. On each tick, MoveBug turns and steps the
''' bug, moves the form and repaints it. Paint draws the picture rotated by the shared BugAngle.
''' </summary>
Public Class frmBug
    Dim BugPos As New Point
    Dim BugDir As Integer
    Dim BugPic As Bitmap
    Dim BugAngle As Single
    Dim BugStep As Single
    Dim BugTimer As System.Windows.Forms.Timer
    Dim DrawBug As Boolean = False

    Private Sub frmBug_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim asm As Reflection.Assembly = Form1.DefInstance.GetType().Assembly
        BugPic = Image.FromStream(asm.GetManifestResourceStream("MetMedic.bug_red2.png"), False)
        BugPic.MakeTransparent(Color.FromArgb(0, 60, 60, 60))
        ' The start point comes from the about form's size, with a 50-pixel margin on each side.
        BugPos.X = 50 + (Rnd() * (FormAbout.Width - 100))
        BugPos.Y = 50 + (Rnd() * (FormAbout.Height - 100))
        BugAngle = Rnd() * 360
        BugStep = 5
        BugDir = 1
        BugTimer = New System.Windows.Forms.Timer
        AddHandler BugTimer.Tick, AddressOf MoveBug
        BugTimer.Interval = 100
        BugTimer.Start()

    End Sub

    Public Function GetAngle(ByVal X As Double, ByVal Y As Double, Optional ByVal radians As Boolean = False) As Double
        Dim hyp As Double = Math.Sqrt((X ^ 2) + (Y ^ 2))
        Dim res As Double
        If Y <= 0 Then
            ' Y picks which component feeds Asin; for example, X=1 and Y=0 gives hyp 1 and 90
            ' degrees, while a zero vector gives NaN.
            res = Math.Asin(X / hyp) / 0.017453292519943295
        Else
            res = Math.Asin(Y / hyp) / 0.017453292519943295
        End If
        If radians Then Return res * 0.017453292519943295
        Return res
    End Function

    Private Sub MoveBug(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim NewPos As Point = Cursor.Position
        Dim screenBound As Rectangle = Screen.PrimaryScreen.Bounds
        ' About one tick in fifty reverses the turn, so the path curves 2 degrees per tick one
        ' way, then the other.
        If Rnd() < 0.02 Then BugDir = BugDir * -1
        BugAngle += 2 * BugDir
        ' Stopping and disposing the timer ends further ticks before the form closes.
        If Not screenBound.Contains(BugPos) Then
            BugTimer.Stop()
            BugTimer.Dispose()
            FormAbout.Text = "The bug escaped!! Run!!"
            Me.Close()
        End If
        ' BugAngle is never wrapped to 0-360, so this test sees raw accumulated angles.
        If (BugPos.X <= BugStep Or BugPos.X >= screenBound.Width - 64 - BugStep) Then 'out of left or right
            If BugAngle > 90 And BugAngle < 270 Then
                BugAngle -= 90
            Else
                BugAngle += 90
            End If
        End If
        If (BugPos.Y <= BugStep Or BugPos.Y >= screenBound.Height - 64 - BugStep) Then 'out of top or bottom
            If BugAngle > 90 And BugAngle < 270 Then
                BugAngle -= 90
            Else
                BugAngle += 90
            End If
        End If
        ' Heading 0 points up: cos(-90°)=0 and sin(-90°)=-1, so the bug moves 5 pixels up.
        BugPos.X += Math.Cos((BugAngle - 90) * 0.017453292519943295) * BugStep
        BugPos.Y += Math.Sin((BugAngle - 90) * 0.017453292519943295) * BugStep
        Me.Location = BugPos
        Me.Invalidate()
    End Sub

    Private Sub frmBug_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        e.Graphics.ResetTransform()
        e.Graphics.CompositingMode = Drawing2D.CompositingMode.SourceOver
        ' These three transforms rotate the image about (32, 32).
        e.Graphics.TranslateTransform(-32, -32)
        e.Graphics.RotateTransform(BugAngle, Drawing2D.MatrixOrder.Append)
        e.Graphics.TranslateTransform(32, 32, Drawing2D.MatrixOrder.Append)
        e.Graphics.DrawImage(BugPic, New Point(0, 0))
        DoEventsLoop.DoEvnts()

    End Sub

End Class
