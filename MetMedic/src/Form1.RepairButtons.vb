' Declares two repair download buttons on the form as WithEvents fields, so methods with Handles
' clauses can receive their events.
Imports System.Threading
Imports System.Net.Sockets
Imports System.Xml.XPath
Imports System.Runtime
Imports System.Security.Cryptography

Partial Friend Class Form1
    Inherits System.Windows.Forms.Form

#Region " Menu Items "

#End Region

#Region " Form Items"
    ''' <summary>
    ''' Assigning another button to a WithEvents field moves its Handles bindings from the old
    ''' button to the new one.
    ''' </summary>
    Public WithEvents BtnDownloadRepairPart As System.Windows.Forms.Button
    Public WithEvents BtnDownloadRepairMet As System.Windows.Forms.Button
#End Region

#Region " Obsolete Form Items "
#End Region

End Class
