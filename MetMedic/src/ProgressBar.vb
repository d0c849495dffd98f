''' <summary>
''' Draws a gradient-coloured progress bar into a PictureBox, and paints range bars and part markers
''' onto a Graphics surface it is given. InitProgressBar must run before UpdateProgressBar. It binds
''' the target picture, caches its size and a Graphics object, clears it, and precomputes
''' per-channel colour differences from the preference colours. UpdateProgressBar reads that shared
''' state to fill a bar whose width and colour both follow the fraction passed in. The
''' RenderRangeList overloads and RenderPartBars stand apart from that state and scale a horizontal
''' range onto the visible clip width.
''' </summary>
Module ProgressBar
    Private ProgBar As Graphics
    Private ProgPicture As PictureBox
    Public ProgressWidth As Integer
    Public ProgressHeight As Integer
    Public ProgressCurrent As Integer
    Public ProgressOld As Integer

    Private tmpStartColour As Color
    Private tmpEndColour As Color
    Private DiffR As Integer
    Private DiffG As Integer
    Private DiffB As Integer

    Private PaintBrush As Brush

    Public Sub InitProgressBar(Optional ByVal ProgressBar As PictureBox = Nothing)
        If ProgressBar Is Nothing Then
            ProgPicture = Form1.DefInstance.PicMainProgBar
        Else
            ProgPicture = ProgressBar
        End If
        ProgBar = ProgPicture.CreateGraphics
        ProgressWidth = ProgPicture.Width
        ProgressHeight = ProgPicture.Height

        ProgBar.Clear(ProgPicture.BackColor)
        ProgressOld = 0
        tmpStartColour = Color.FromArgb(Prefs.ProgressColourStart)
        tmpEndColour = Color.FromArgb(Prefs.ProgressColourEnd)
        ' CInt keeps each difference signed, so a darker end colour gives a negative step instead
        ' of wrapping; start R 200 and end R 50 give DiffR -150.
        DiffR = CInt(tmpEndColour.R) - tmpStartColour.R
        DiffG = CInt(tmpEndColour.G) - tmpStartColour.G
        DiffB = CInt(tmpEndColour.B) - tmpStartColour.B
    End Sub

    Public Sub UpdateProgressBar(ByRef Percent As Single)
        Try
            ' Percent is a fraction from 0 to 1; with a 202-pixel picture, 0.5 gives a 100-pixel
            ' bar.
            ProgressCurrent = Percent * (ProgressWidth - 2)
            ' Repaints only when the pixel width actually changes, so repeated calls with
            ' near-equal fractions cost no brush or DoEvents.
            If ProgressOld <> ProgressCurrent Then
                Dim PaintColour As Color
                ' Each channel is interpolated linearly: start R 200, DiffR -150 and Percent 0.5
                ' give R 125. A fraction outside 0..1 can push a channel past 0..255, FromArgb
                ' then throws, and the empty Catch skips drawing and leaves ProgressOld unchanged.
                PaintColour = Color.FromArgb(tmpStartColour.R + DiffR * Percent, tmpStartColour.G + DiffG * Percent, tmpStartColour.B + DiffB * Percent)
                PaintBrush = New SolidBrush(PaintColour)
                ProgBar.FillRectangle(PaintBrush, 0, 0, ProgressCurrent, ProgressHeight)
                ' Lets the UI process messages so the bar shows while the caller keeps working.
                DoEventsLoop.DoEvnts()
            End If
            ProgressOld = ProgressCurrent
        Catch
        End Try
    End Sub

    ''' <summary>
    ''' Items are read late-bound and must expose Start and Finish, and a Collection is iterated
    ''' from 1. Example: clip width 400 and range 1000 give MulFact 0.4, so an item from 250 to 500
    ''' fills X 100 with width 100.
    ''' </summary>
    Public Sub RenderRangeList(ByVal List As Collection, ByVal HorizontalRange As Long, ByVal GROB As Graphics, ByVal Colour As Color)
        GROB.CompositingMode = Drawing2D.CompositingMode.SourceOver
        If List Is Nothing Then Exit Sub
        Dim Counting As Integer
        Dim Area As RectangleF
        Area = GROB.VisibleClipBounds

        Dim MulFact As Single
        MulFact = Area.Width / HorizontalRange
        Dim BarBrush As New SolidBrush(Colour)
        Dim BarRect As RectangleF

        For Counting = 1 To List.Count
            BarRect.X = MulFact * List.Item(Counting).Start
            BarRect.Y = 0
            BarRect.Width = MulFact * (List.Item(Counting).Finish - List.Item(Counting).Start)
            BarRect.Height = Area.Height
            GROB.FillRectangle(BarBrush, BarRect)
        Next
    End Sub

    ''' <summary>
    ''' Same mapping as the Collection overload, but an ArrayList is iterated from index 0.
    ''' </summary>
    Public Sub RenderRangeList(ByVal List As ArrayList, ByVal HorizontalRange As Long, ByVal GROB As Graphics, ByVal Colour As Color)
        GROB.CompositingMode = Drawing2D.CompositingMode.SourceOver
        If List Is Nothing Then Exit Sub
        Dim Counting As Integer
        Dim Area As RectangleF
        Area = GROB.VisibleClipBounds

        Dim MulFact As Single
        MulFact = Area.Width / HorizontalRange
        Dim BarBrush As New SolidBrush(Colour)
        Dim BarRect As RectangleF

        For Counting = 0 To List.Count - 1
            BarRect.X = MulFact * List.Item(Counting).Start
            BarRect.Y = 0
            BarRect.Width = MulFact * (List.Item(Counting).Finish - List.Item(Counting).Start)
            BarRect.Height = Area.Height
            GROB.FillRectangle(BarBrush, BarRect)
        Next
    End Sub

    ''' <summary>
    ''' Draws a vertical marker every PartSize units, and nothing if the range is shorter than one
    ''' part. The loop starts at 1: PartSize 100 and range 350 put lines at 1, 101, 201 and 301.
    ''' </summary>
    Public Sub RenderPartBars(ByVal GROB As Graphics, ByVal HorizontalRange As Long)
        GROB.CompositingMode = Drawing2D.CompositingMode.SourceOver
        If HorizontalRange < PartSize Then Exit Sub
        Dim Counting As Integer
        Dim Area As RectangleF
        Area = GROB.VisibleClipBounds
        Dim MulFact As Single
        MulFact = Area.Width / HorizontalRange
        For Counting = 1 To CInt(HorizontalRange) Step PartSize
            ' Half-transparent white blends over existing bars because SourceOver was set above.
            GROB.DrawLine(New Pen(Color.FromArgb(128, 255, 255, 255)), Counting * MulFact, 0, Counting * MulFact, Area.Height)
        Next
    End Sub
End Module
