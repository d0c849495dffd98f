Option Compare Text

''' <summary>
''' Form1's start and layout: the status bar counts, the colour panel spring and the handlers of
''' the form's own events.
''' </summary>
Partial Friend Class Form1

    ''' <summary>The list view of the visible frame, or Nothing for the repair frame.</summary>
    Private Function VisibleList() As ListView
        If FrameKnown.Visible Then Return LvKnownFiles
        If FrmClients.Visible Then Return LvClients
        If FrmDownloads.Visible Then Return LvDownLoads
        If FrmServer.Visible Then Return LvServer
        If FrmFriends.Visible Then Return LvFriends
        If FrmIpFilter.Visible Then Return LvIpFilter
        If FrmLog.Visible Then Return LvLog
        Return Nothing
    End Function

    ''' <summary>Item and selection counts of the visible list into the status bar.</summary>
    Public Sub UpdateCount()
        Dim Lv As ListView = VisibleList()
        PanelCount.Text = If(Lv Is Nothing, "0", Lv.Items.Count.ToString)
        UpdateSelCount()
    End Sub

    Public Sub UpdateSelCount()
        Dim Lv As ListView = VisibleList()
        PanelSelCount.Text = If(Lv Is Nothing, "0", Lv.SelectedIndices.Count.ToString)
    End Sub

    ''' <summary>
    ''' True springs the info panel up so the whole colour key shows; False puts it back where it
    ''' was.
    ''' </summary>
    Public Property GrpColoursSpring() As Boolean
        Get
            Return varGrpColoursSpring
        End Get
        Set(ByVal Value As Boolean)
            If Value = varGrpColoursSpring Then Exit Property
            varGrpColoursSpring = Value
            If Value Then
                varGrpColoursSize = TbcInfoPanel.Size
                varGrpColoursLoc = TbcInfoPanel.Location
                TbcInfoPanel.SetBounds(varGrpColoursLoc.X, varGrpColoursLoc.Y - 52, varGrpColoursSize.Width, varGrpColoursSize.Height + 52)
            Else
                TbcInfoPanel.Bounds = New Rectangle(varGrpColoursLoc, varGrpColoursSize)
            End If
        End Set
    End Property

End Class
