' Keeps busy loops responsive by calling Application.DoEvents only when PeekMessage reports a
' queued message.
Option Compare Text
Option Explicit On 
Option Strict On
Module DoEventsLoop

    Private Structure MSG
        Dim hwnd As Integer
        Dim Message As Integer
        Dim wParam As Integer
        Dim lParam As Integer
        Dim time As Integer
        Dim pt As POINTAPI
    End Structure

    Private Structure POINTAPI
        Dim X As Integer
        Dim y As Integer
    End Structure

    Private Declare Function PeekMessage Lib "user32" Alias "PeekMessageA" (ByRef lpMsg As MSG, ByVal hwnd As Integer, ByVal wMsgFilterMin As Integer, ByVal wMsgFilterMax As Integer, ByVal wRemoveMsg As Integer) As Integer

    Private Const PM_NOREMOVE As Short = &H0S
    Private Message As MSG

    Public Sub DoEvnts()
        ' A window handle of 0 and a filter range of 0 to 0 match any message for this thread, and
        ' PM_NOREMOVE leaves it queued for DoEvents to dispatch.
        If PeekMessage(Message, 0, 0, 0, PM_NOREMOVE) <> 0 Then
            Application.DoEvents()
        End If
    End Sub

End Module
