' Splash form that paints its two images stacked at the top-left corner and closes on any mouse
' press.
Imports System.Windows.Forms

Public Class frmSplash

    Dim SplashImage As Image
    Dim SplashWeapon As Image

    Sub New(ByVal ImgMule As Image, ByVal ImgWeapon As Image)

        MyBase.New()

        SplashImage = ImgMule
        SplashWeapon = ImgWeapon

        InitializeComponent()

    End Sub

    Private Sub frmSplash_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseDown

        Me.Close()

    End Sub

    Private Sub frmSplash_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint

        Dim corner As New Point(0, 0)

        ' Without the base image nothing is drawn and only the form's background shows.
        If SplashImage Is Nothing Then Exit Sub

        e.Graphics.DrawImage(SplashImage, corner)
        ' Drawn second, so this image overlays the base image.
        e.Graphics.DrawImage(SplashWeapon, corner)

    End Sub

End Class
