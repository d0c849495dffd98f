' Computes MD5 and Crc32 checksums on a worker thread for either the selected or all entries of
' the known-files list. It stores the results through KnownMetDatabase and the hash sets and
' accumulates timing and byte totals. CrcThreadStatus is the shared handshake: the thread sets 1
' on entry, checks it before each checksum section, leaves the loop when another value has been
' written, and sets 2 when done. Every UI update is marshalled through Invoke on Form1's instance.
' Once finished, the thread sleeps indefinitely, so whatever started it must end it.
Option Compare Text
Option Strict Off
Option Explicit On

Module ThreadModule

    '------------------------------------------------------------------------------------------------'
    ' Crc checksum Info
    '------------------------------------------------------------------------------------------------'
    Public CrcCheck As System.Threading.Thread
    ''' <summary>
    ''' True limits the run to the selected list items.
    ''' </summary>
    Public CrcSelected As Boolean = False
    ''' <summary>
    ''' Crc32 byte and millisecond totals, then MD5 totals; they accumulate across runs because
    ''' ProcessCheckSum never resets them.
    ''' </summary>
    Public CrcStatBytesC As Double
    Public CrcStatTimeC As Integer
    Public CrcStatBytesM As Double
    Public CrcStatTimeM As Integer
    ''' <summary>
    ''' Incremented only when an MD5 is generated, not for Crc32.
    ''' </summary>
    Public CrcStatFileCount As Integer

    Public CrcThreadStatus As Integer
    ' 0 = stopped  - safe to start
    ' 3 = starting - when started by the thread
    ' 1 = running  - when the thread is running
    ' 2 = finished - when the thread has finished and is waiting to be stopped
    ' 4 = stopping - When it is processing the request to be aborted

    Public Sub ProcessCheckSum()
        ' Invoke is needed because this runs off the UI thread.
        If IniVerbose Then Form1.DefInstance.Invoke(Sub() Form1.DefInstance.LogEntry("ThreadModule: Thread started and running.", , , "Alert.."))
        ' The abort checks compare against this value, so any other value written from outside
        ' ends the loop.
        CrcThreadStatus = 1

        Dim TimeIn&
        Dim MetId&, FileName$
        Dim tmpRec As clsKnownMetRecord

        Dim ITCount%
        If CrcSelected Then
            ITCount = Form1.DefInstance.LvKnownFiles.SelectedItems.Count
        Else
            ITCount = Form1.DefInstance.LvKnownFiles.Items.Count
        End If
        ' The count is taken once, and the progress maximum is set from it.
        Form1.DefInstance.Invoke(Sub() FormChecksum.ProgressBar1.Maximum = ITCount)

        Dim i As Integer
        For i = 0 To ITCount - 1
            If CrcSelected Then
                MetId = Form1.DefInstance.LvKnownFiles.SelectedItems.Item(i).Tag
            Else
                MetId = Form1.DefInstance.LvKnownFiles.Items.Item(i).Tag
            End If
            ' The list item's Tag holds the database key for the record.
            tmpRec = KnownMetDatabase.Item(MetId)

            'check if file is not in download dir.
            If tmpRec.FileExists And Not tmpRec.IsDownload Then

                'generate MD5 if requested
                If CrcThreadStatus <> 1 Then
                    If IniVerbose Then Form1.DefInstance.Invoke(Sub() Form1.DefInstance.LogEntry("ThreadModule: Thread abort requested, before Md5 section.", , , "Alert.."))
                    ' Exit For still falls through to the status-2 code below, so an aborted run
                    ' also reports finished.
                    Exit For
                End If
                FileName = tmpRec.Path & tmpRec.FileName
                If Form1.DefInstance.CMenuKmetChecksumMd5.Checked Then
                    ' An empty Md5 means none was computed yet; existing values are only logged.
                    If tmpRec.Md5 = vbNullString Then
                        Form1.DefInstance.Invoke(Sub() FormChecksum.TxtLog.Text = FormChecksum.TxtLog.Text & "Generating MD5 on:" & tmpRec.FileName & vbNewLine)
                        TimeIn = GetTickCount
                        KnownMetDatabase.SetChecksumMD5(MetId, MD5.MD5File(FileName))
                        ' The tick difference times the hashing alone, in milliseconds.
                        TimeIn = GetTickCount - TimeIn

                        CrcStatTimeM = CrcStatTimeM + TimeIn
                        CrcStatBytesM = CrcStatBytesM + KnownMetDatabase.Item(MetId).FileSize
                        CrcStatFileCount = CrcStatFileCount + 1
                        AddHashSetmd5(tmpRec.Hash, tmpRec.Md5)
                    Else
                        Form1.DefInstance.Invoke(Sub() FormChecksum.TxtLog.Text = FormChecksum.TxtLog.Text & "MD5 already in hashset. (" & CStr(i) & "/" & CStr(ITCount) & ") file:" & KnownMetDatabase(MetId).FileName & vbNewLine)
                    End If
                End If
                'generate Crc32 if requested
                If CrcThreadStatus <> 1 Then
                    If IniVerbose Then Form1.DefInstance.Invoke(Sub() Form1.DefInstance.LogEntry("ThreadModule: Thread abort requested, between Md5 and Crc32 sections.", , , "Alert.."))
                    Exit For
                End If
                If Form1.DefInstance.CMenuKmetChecksumCrc32.Checked Then
                    ' Same pattern as MD5: compute only when Crc32 is empty.
                    If tmpRec.Crc32 = vbNullString Then
                        Form1.DefInstance.Invoke(Sub() FormChecksum.TxtLog.Text = FormChecksum.TxtLog.Text & "Generating Crc32 on:" & tmpRec.FileName & vbNewLine)
                        TimeIn = GetTickCount
                        KnownMetDatabase.SetChecksumCrc(MetId, MD5.GenerateCrc32(FileName))
                        TimeIn = GetTickCount - TimeIn

                        CrcStatTimeC = CrcStatTimeC + TimeIn
                        CrcStatBytesC = CrcStatBytesC + tmpRec.FileSize
                        AddHashSetCrc(tmpRec.Hash, tmpRec.Crc32)
                    Else
                        Form1.DefInstance.Invoke(Sub() FormChecksum.TxtLog.Text = FormChecksum.TxtLog.Text & "Crc32 already in hashset. (" & CStr(i) & "/" & CStr(ITCount) & ") file:" & KnownMetDatabase(MetId).FileName & vbNewLine)
                    End If
                End If

            End If

            ' Progress advances for every item, including skipped or missing files.
            Form1.DefInstance.Invoke(Sub() FormChecksum.ProgressBar1.Value = i)
            DoEventsLoop.DoEvnts()

        Next i

        If IniVerbose Then Form1.DefInstance.Invoke(Sub() Form1.DefInstance.LogEntry("ThreadModule: Thread finished work and going to sleep.", , , "Alert.."))
        ' Status 2 tells the controlling code that work is done and the thread can be stopped.
        CrcThreadStatus = 2

        ' A timeout of -1 sleeps forever, keeping the thread alive until it is stopped from
        ' outside.
        System.Threading.Thread.Sleep(-1)
    End Sub

End Module
