' Declares three public label controls of the form as WithEvents fields, so event handlers can
' attach through Handles clauses.
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.ComponentModel

Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
#End Region

End Class
