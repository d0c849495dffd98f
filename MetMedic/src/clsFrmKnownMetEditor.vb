Public Class clsFrmKnownMetEditor
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal DatabaseId As Integer)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Me.clsDatabaseId = DatabaseId
        KmetRecord = KnownMetDatabase.Item(clsDatabaseId)

        'Fill in the textboxes and shit.
        TxtFileName.Text = KmetRecord.FileName
        TxtTrans.Text = KmetRecord.statTransferred
        TxtReq.Text = KmetRecord.statRequested
        TxtAcc.Text = KmetRecord.statAccepted

        'Start adding shit to the listview
        Dim StartAt As Integer
        For StartAt = 0 To KmetRecord.clsNewTagList.clsTagArray.Count - 1
            Dim thisitem As New ListViewItem

            'this group deals with non-standard tags
            thisitem.Text = KmetRecord.clsNewTagList.clsTagArray.Item(StartAt).ToString
            thisitem.SubItems.Add(KmetRecord.clsNewTagList.clsTagArray.Item(StartAt).GetTagDesc)
            LvTags.Items.Add(thisitem)
        Next StartAt

        'This group deals with garbage on the end of the file
        For StartAt = 1 To KmetRecord.UnknownTags.Count
            LbUnknown.Items.Add(KmetRecord.UnknownTags.Item(StartAt).ToString)
        Next StartAt

        'This group deals with partfile history information
        For StartAt = 1 To KmetRecord.PartHistory.Count
            With CType(KmetRecord.PartHistory.Item(StartAt), clsKnownMetRecord.strPartHistory)
                LbPh.Items.Add(.Start & "-" & .Finish & " (" & .Count & ")")
            End With
        Next StartAt

    End Sub

    Private clsDatabaseId As Integer
    Private KmetRecord As New clsKnownMetRecord
    Public Sub ApplyChanges()
        'Collect data from the form and chuck it into the database.
        KmetRecord.FileName = TxtFileName.Text
        ' Any failed conversion sets this, and the record is then not written back to the
        ' database.
        Dim NumErrors As Boolean

        Try
            ' Empty, non-numeric or out-of-range text throws here and is caught, so no number
            ' check happens before this.
            KmetRecord.statTransferred = CType(TxtTrans.Text, Long)
        Catch
            NumErrors = True
        End Try

        Try
            ' Requests and accepts must fit in an Integer, while transferred may use the full Long
            ' range.
            KmetRecord.statRequested = CType(TxtReq.Text, Integer)
        Catch
            NumErrors = True
        End Try

        Try
            KmetRecord.statAccepted = CType(TxtAcc.Text, Integer)
        Catch
            NumErrors = True
        End Try

        If NumErrors Then
            Form1.DefInstance.LogEntry("Known.met Editor: There was an error digesting at least one of the numbers you entered. Changes will not be saved.", True, False, "Alert..")
            Exit Sub
        End If

        'Put shit back in the databse.
        KnownMetDatabase.Item(clsDatabaseId) = KmetRecord
        KnownMetDatabase.RefreshListviewItem(clsDatabaseId, Form1.DefInstance.LvKnownFiles)

        Form1.DefInstance.LogEntry("Known.met Editor: Update ok.", True, False, "Alert..")
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        Me.Close()
    End Sub

    Private Sub BtnApply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnApply.Click
        ApplyChanges()
    End Sub

    Private Sub BtnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnOk.Click
        ' The form closes even when ApplyChanges rejected the numbers and saved nothing.
        ApplyChanges()
        Me.Close()
    End Sub
End Class
