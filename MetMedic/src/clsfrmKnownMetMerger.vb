' Compares and merges two known.met databases side by side in two list views. Each list view is
' backed by its own ClsKnownMerge instance, and each list item points into that instance through
' its Tag index. The user picks a file for each side, Process loads both and fills each list view
' from its database, and HighLightDupes then colours blue every record whose Hash appears on both
' sides and sets its MergeDupe flag. The key handlers use those flags and hashes to jump between
' duplicates and to a record's twin in the other list, the merge buttons move selected records
' across and re-run the highlighting, and Save writes both databases after backing them up. The
' window's size and position are kept in FrmDetailsKnownMetMerger between openings.
Option Strict Off
Option Explicit On
Public Class clsfrmKnownMetMerger
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Paths picked through the left browse dialog, held in a 1-based VB Collection; AddPathLeft
    ''' keeps one entry per path, ignoring case and surrounding spaces.
    ''' </summary>
    Private FileListLeft As Collection
    ''' <summary>
    ''' Same role as FileListLeft for the right side, filled by AddPathRight.
    ''' </summary>
    Private FileListRight As Collection
    '###############################################################################################################################################
#Region " Form Declares..."

    ''' <summary>
    ''' Builds the form and creates both empty databases up front; the process, merge, key and save
    ''' routines all read KmetBaseLeft and KmetBaseRight without checking for Nothing.
    ''' </summary>
    Sub New()
        MyBase.New()
        'This call is used by the Windows Form Designer.
        InitializeComponent()
        FileListLeft = New Collection
        FileListRight = New Collection
        'Set up the basics
        KmetBaseLeft = New ClsKnownMerge(False)
        ' MergeDupes starts True on both sides; BtnProcess_Click turns it off for the left
        ' database only, just before loading it, so the right database loads with the value set
        ' here.
        KmetBaseLeft.MergeDupes = True
        KmetBaseRight = New ClsKnownMerge(False)
        KmetBaseRight.MergeDupes = True
        'A Hack to get the listview to respond as needed!
        AddHandler LvLeft.KeyDown, AddressOf KeyPressedLeft
        ' Both key handlers set e.Handled for the keys they act on, so the ListView's own paging
        ' and arrow movement don't run for those keys as well.
        AddHandler LvRight.KeyDown, AddressOf KeyPressedRight
    End Sub

#End Region
    '###############################################################################################################################################
#Region " Form Controls and routines..."

    ''' <summary>
    ''' Opens the shared OpenFileDialog1 in the application folder; only an OK result with an
    ''' existing file reaches AddPathLeft, and cancelling leaves the current path as it was.
    ''' </summary>
    Private Sub BtnBrowseLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBrowseLeft.Click

        With OpenFileDialog1
            .Title = "Locate a Known.met file.."
            .Filter = "Met files (*.Met)|*.met|All Files (*.*)|*.*"
            .InitialDirectory = System.Windows.Forms.Application.StartupPath
            .CheckFileExists = True
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                AddPathLeft(.FileName)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Right-side twin of BtnBrowseLeft_Click, feeding AddPathRight instead.
    ''' </summary>
    Private Sub BtnBrowseRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnBrowseRight.Click

        With OpenFileDialog1
            .Title = "Locate a Known.met file.."
            .Filter = "Met files (*.Met)|*.met|All Files (*.*)|*.*"
            .InitialDirectory = System.Windows.Forms.Application.StartupPath
            .CheckFileExists = True
            If .ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                AddPathRight(.FileName)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Puts the chosen path in the left combo's text either way, but appends it to FileListLeft
    ''' only when no stored entry matches after lower-casing and trimming, so "C:\Kad\Known.met "
    ''' and "c:\kad\known.met" count as one path.
    ''' </summary>
    Private Sub AddPathLeft(ByVal PathString As String)

        Dim Found As Boolean

        For x As Integer = 1 To FileListLeft.Count

            ' The Collection returns Object, so ToLower and Trim on its items are late-bound
            ' calls, which Option Strict Off allows.
            If PathString.ToLower.Trim = FileListLeft(x).tolower.trim Then
                Found = True
                Exit For
            End If

        Next

        If Found Then
            CmbPathLeft.Text = PathString
        Else
            CmbPathLeft.Text = PathString
            FileListLeft.Add(PathString)
        End If
    End Sub
    ''' <summary>
    ''' Mirrors AddPathLeft for the right combo and FileListRight.
    ''' </summary>
    Private Sub AddPathRight(ByVal PathString As String)

        Dim Found As Boolean

        For x As Integer = 1 To FileListRight.Count

            If PathString.ToLower.Trim = FileListRight(x).tolower.trim Then
                Found = True
                Exit For
            End If

        Next

        If Found Then
            CmbPathRight.Text = PathString
        Else
            CmbPathRight.Text = PathString
            FileListRight.Add(PathString)
        End If
    End Sub
    ''' <summary>
    ''' Restores the saved size and location, treating a stored (0,0) as never saved, so a window
    ''' closed exactly at the screen's top-left corner opens at its default place next time. It then
    ''' offers every set entry of Prefs.IniKnownMet in both path combos.
    ''' </summary>
    Private Sub frmKnownMetManager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If FrmDetailsKnownMetMerger.Size <> New System.Drawing.Size(0, 0) Then Me.Size = FrmDetailsKnownMetMerger.Size
        If FrmDetailsKnownMetMerger.Location <> New Point(0, 0) Then Me.Location = FrmDetailsKnownMetMerger.Location

        If (CmbPathLeft Is Nothing) Or (CmbPathRight Is Nothing) Then Exit Sub

        For i As Integer = 0 To Prefs.IniKnownMet.GetUpperBound(0)
            If Prefs.IniKnownMet(i) <> Nothing Then
                CmbPathLeft.Items.Add(Prefs.IniKnownMet(i))
                CmbPathRight.Items.Add(Prefs.IniKnownMet(i))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Keeps the middle panel fixed and splits the rest around it. Example: PnlMain 800 wide,
    ''' PnlLeft.Left 0, and PnlMiddle at 380 and 40 wide give a left width of 380, a right Left of
    ''' 420 and a right width of 800 - 380 - 40 = 380.
    ''' </summary>
    Private Sub frmKnownMetManager_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Dim FormCenter As Integer
        FormCenter = Me.Width
        'Resize the left and right panels
        PnlLeft.Width = PnlMiddle.Left - PnlLeft.Left
        PnlRight.Left = PnlMiddle.Left + PnlMiddle.Width
        PnlRight.Width = PnlMain.Width - PnlLeft.Width - PnlMiddle.Width
    End Sub

    ''' <summary>
    ''' Both paths must name existing files or nothing is loaded. Each side is loaded and its list
    ''' view rebuilt before HighLightDupes runs, because that routine walks both list views and
    ''' reads records through their Tag indexes. BeginUpdate and EndUpdate hold painting until all
    ''' steps are done.
    ''' </summary>
    Private Sub BtnProcess_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnProcess.Click
        'This runs the actual scan on the known.met files.
        If (Not (IO.File.Exists(CmbPathLeft.Text))) Or (Not (IO.File.Exists(CmbPathRight.Text))) Then
            Form1.DefInstance.LogEntry("frmKnownMetManager.BtnProcess_Click: One of the files could not be found. Check the paths", True, False, "Alert..")
            Exit Sub
        End If
        LvLeft.BeginUpdate()
        LvRight.BeginUpdate()
        KmetBaseLeft.MergeDupes = False
        KmetBaseLeft.LoadFile(CmbPathLeft.Text)
        PopulateLeft()
        KmetBaseRight.LoadFile(CmbPathRight.Text)
        PopulateRight()
        HighLightDupes()

        LvLeft.EndUpdate()
        LvRight.EndUpdate()
    End Sub
    'Deals with left window key presses.
    Sub KeyPressedLeft(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' PageUp and PageDown search from the focused row toward the top or the bottom for the
        ' nearest record flagged MergeDupe and move focus, not selection, there. Right finds the
        ' first right-hand row whose record has the same Hash, and Left is swallowed. With no
        ' focused row the method returns before setting Handled, so the ListView handles the key
        ' normally.
        Dim isFound As Boolean
        If IniVerbose Then Form1.DefInstance.LogEntry("frmKnownMetManager.KeyPressedLeft: left key pressed, locating focused items mate in left listview.", True, False, "Alert..")
        If LvLeft.FocusedItem Is Nothing Then Exit Sub
        '((((((((((((( PgDn   PgUp   RT ARROW   LFT ARROW     ))))))))))))))))))))
        Select Case e.KeyCode
            'Prior
            Case Keys.PageUp
                For i As Integer = (LvLeft.FocusedItem.Index - 1) To 0 Step -1
                    ' Each row's Tag is the record's index in KmetBaseLeft, which maps a visible
                    ' row back to its MergeDupe flag. Example: with focus on row 5 and flagged
                    ' rows at 1 and 3, PageUp lands on row 3.
                    If KmetBaseLeft.Item(LvLeft.Items(i).Tag).MergeDupe Then
                        LvLeft.EnsureVisible(i)
                        LvLeft.Items(i).Focused = True
                        isFound = True
                        Exit For
                    End If
                Next
                If Not isFound Then Form1.DefInstance.LogEntry("KeyPressedLeft.Prior: Search up found nothing.", True, False, "Alert..")
                ' Handled is set whether or not a match was found, so once a row is focused PageUp
                ' never falls back to normal paging.
                e.Handled = True
                'Next
            Case Keys.PageDown
                'Pg Dn
                For i As Integer = (LvLeft.FocusedItem.Index + 1) To LvLeft.Items.Count - 1
                    If KmetBaseLeft.Item(LvLeft.Items(i).Tag).MergeDupe Then
                        LvLeft.EnsureVisible(i)
                        LvLeft.Items(i).Focused = True
                        isFound = True
                        Exit For
                    End If
                Next
                If Not isFound Then Form1.DefInstance.LogEntry("KeyPressedLeft.Next: Search up found nothing.", True, False, "Alert..")
                e.Handled = True
            Case Keys.Right
                '((((((((((((((( RIGHT ))))))))))))))))))
                Dim i As Integer
                For i = 0 To LvRight.Items.Count - 1
                    ' Linear scan of every right-hand row; if several rows share the hash, the one
                    ' nearest the top of the right list wins.
                    If KmetBaseLeft.Item(LvLeft.FocusedItem.Tag).Hash.Equals(KmetBaseRight.Item(LvRight.Items(i).Tag).Hash) Then
                        LvRight.EnsureVisible(i)
                        ' Only the item's focus state changes; the selection stays as it was, and
                        ' keyboard focus stays on the left control.
                        LvRight.Items(i).Focused = True
                        isFound = True
                        Exit For
                    End If
                Next
                If Not isFound Then Form1.DefInstance.LogEntry("KeyPressedLeft.Right: Search Right found nothing.", True, False, "Alert..")
                e.Handled = True
            Case Keys.Left
                e.Handled = True
        End Select
    End Sub

    'Deals with right window key presses!!
    Sub KeyPressedRight(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        'Announce right window key presses
        Dim isFound As Boolean
        ' Mirror of KeyPressedLeft: paging searches KmetBaseRight's MergeDupe flags, Left looks up
        ' the focused record's Hash in the left list, and Right is swallowed.
        If IniVerbose Then Form1.DefInstance.LogEntry("frmKnownMetManager.KeyPressedRight: Right key pressed, locating focused items mate in right listview.", True, False, "Alert..")
        If LvRight.FocusedItem Is Nothing Then Exit Sub

        Select Case e.KeyCode
            Case Keys.PageUp
                '(((((((((((((( Page up )))))))))))))))
                For i As Integer = (LvRight.FocusedItem.Index - 1) To 0 Step -1
                    If KmetBaseRight.Item(LvRight.Items(i).Tag).MergeDupe Then
                        LvRight.EnsureVisible(i)
                        LvRight.Items(i).Focused = True
                        isFound = True
                        Exit For
                    End If
                Next
                If Not isFound Then Form1.DefInstance.LogEntry("KeyPressedRight.Prior: Search Up found nothing.", True, False, "Alert..")
                e.Handled = True
            Case Keys.PageDown
                '(((((((((((((( Page down )))))))))))))))
                For i As Integer = (LvRight.FocusedItem.Index + 1) To LvRight.Items.Count - 1
                    If KmetBaseRight.Item(LvRight.Items(i).Tag).MergeDupe Then
                        LvRight.EnsureVisible(i)
                        LvRight.Items(i).Focused = True
                        isFound = True
                        Exit For
                    End If
                Next
                If Not isFound Then Form1.DefInstance.LogEntry("KeyPressedRight.Next: Search Down found nothing.", True, False, "Alert..")
                e.Handled = True
            Case Keys.Right
                e.Handled = True
            Case Keys.Left
                '(((((((((((((( Left )))))))))))))))))
                Dim i As Integer
                ' The first left-hand row with an equal Hash wins, scanning from the top.
                For i = 0 To LvLeft.Items.Count - 1
                    If KmetBaseRight.Item(LvRight.FocusedItem.Tag).Hash.Equals(KmetBaseLeft.Item(LvLeft.Items(i).Tag).Hash) Then
                        LvLeft.EnsureVisible(i)
                        LvLeft.Items(i).Focused = True
                        isFound = True
                        Exit For
                    End If
                Next
                If Not isFound Then Form1.DefInstance.LogEntry("KeyPressedRight.Left: Search Left found nothing.", True, False, "Alert..")
                e.Handled = True
        End Select
    End Sub
    ''' <summary>
    ''' Moves every selected right-hand record into the left database, adding each one to the left
    ''' before removing it from the right and walking the selection from its last entry back to the
    ''' first. MergeDupe is cleared before the add, and HighLightDupes sets it again if the record
    ''' still matches. Only the left list view is rebuilt; the right list just loses its selected
    ''' rows, so its remaining rows keep their existing Tag values.
    ''' </summary>
    Private Sub MoveLeft()
        Dim y As Integer = 0
        Dim x As Integer = 0

        Dim upperbound As Integer = 0
        upperbound = LvRight.SelectedItems.Count - 1
        If IniVerbose Then Form1.DefInstance.LogEntry("frmKnownMetManager.MoveLeft: Moving " & CStr(upperbound) & " entries from right listview to left.", True, False, "Alert..")

        LvLeft.BeginUpdate()
        LvRight.BeginUpdate()
        For i As Integer = upperbound To 0 Step -1
            x = LvRight.SelectedItems(i).Tag
            KmetBaseRight.Item(x).MergeDupe = False
            KmetBaseLeft.AddItem(KmetBaseRight.Item(x))
            KmetBaseRight.RemoveItem(x)
        Next
        ' Each Remove shrinks SelectedItems, so index 0 is always the next selected row. With
        ' three rows selected, upperbound is 2 and the loop removes SelectedItems(0) three times.
        For i As Integer = 0 To (upperbound)
            LvRight.SelectedItems(0).Remove()
        Next
        PopulateLeft()
        HighLightDupes()
        LvLeft.EndUpdate()
        LvRight.EndUpdate()
    End Sub

    ''' <summary>
    ''' Mirror of MoveLeft in the other direction: left selection into the right database, with only
    ''' the right list view rebuilt.
    ''' </summary>
    Private Sub MoveRight()
        Dim y As Integer = 0
        Dim x As Integer = 0
        Dim upperbound As Integer = 0

        upperbound = LvLeft.SelectedItems.Count - 1
        If IniVerbose Then Form1.DefInstance.LogEntry("frmKnownMetManager.MoveRight: Moving " & CStr(upperbound) & " entries from left listview to right.", True, False, "Alert..")

        LvLeft.BeginUpdate()
        LvRight.BeginUpdate()
        For i As Integer = upperbound To 0 Step -1
            x = LvLeft.SelectedItems(i).Tag
            KmetBaseLeft.Item(x).MergeDupe = False
            KmetBaseRight.AddItem(KmetBaseLeft.Item(x))
            KmetBaseLeft.RemoveItem(x)
        Next
        For i As Integer = 0 To (upperbound)
            LvLeft.SelectedItems(0).Remove()
        Next
        PopulateRight()
        HighLightDupes()
        LvLeft.EndUpdate()
        LvRight.EndUpdate()
    End Sub

    ''' <summary>
    ''' Rebuilds the left list view from scratch by walking KmetBaseLeft's iterator; each row's
    ''' content and Tag come from GetListViewItem4MM for the current index.
    ''' </summary>
    Private Sub PopulateLeft()
        If IniVerbose Then Form1.DefInstance.LogEntry("frmKnownMetManager.PopulateLeft: Populating left listview with its database contents.", True, False, "Alert..")

        LvLeft.Items.Clear()
        ProgressBar.InitProgressBar(PicProgress)
        KmetBaseLeft.Itr_Reset()
        Do
            ' The body runs before Itr_MoveNext is called, so the item at the reset position is
            ' always added, and the loop ends when advancing returns False.
            LvLeft.Items.Add(KmetBaseLeft.GetListViewItem4MM(KmetBaseLeft.Itr_GetCurrentIndex()))
        Loop Until KmetBaseLeft.Itr_MoveNext() = False
    End Sub
    ''' <summary>
    ''' Same rebuild for the right list view from KmetBaseRight.
    ''' </summary>
    Private Sub PopulateRight()
        If IniVerbose Then Form1.DefInstance.LogEntry("frmKnownMetManager.PopulateRight: Populating right listview with its database contents.", True, False, "Alert..")

        LvRight.Items.Clear()
        ProgressBar.InitProgressBar(PicProgress)
        KmetBaseRight.Itr_Reset()
        Do
            LvRight.Items.Add(KmetBaseRight.GetListViewItem4MM(KmetBaseRight.Itr_GetCurrentIndex()))
        Loop Until KmetBaseRight.Itr_MoveNext() = False
    End Sub

    ''' <summary>
    ''' Marks every cross-list pair of records with equal Hash. The smaller list's Tags and hashes
    ''' are first copied into arrays, and each row of the larger list is then compared against all
    ''' of them, so the comparison count is left rows times right rows. When the sizes are equal,
    ''' the left list is the one cached. Flags are only set here, never cleared, and every match is
    ''' marked, not just the first.
    ''' </summary>
    Private Sub HighLightDupes()
        Dim KmRecL As clsKnownMetRecord
        Dim KmRecR As clsKnownMetRecord
        Dim KmIterL As Integer
        Dim KmIterR As Integer
        Dim ItrCount As Integer
        Dim startTime As Integer = 0
        Dim UBL As Integer
        Dim UBR As Integer
        Dim AryL() As Integer
        Dim AryLString() As String
        Dim AryR() As Integer
        Dim AryRString() As String


        If IniVerbose Then
            ' GetTickCount counts milliseconds; the elapsed time and the inner-loop count are
            ' collected only when IniVerbose is on, and both are logged at the end.
            startTime = GetTickCount()
            Form1.DefInstance.LogEntry("frmKnownMetManager.HighlightDupes: Highlighting dupes between the lists.", True, False, "Alert..")
        End If

        ProgressBar.InitProgressBar(Nothing)
        UBL = LvLeft.Items.Count - 1
        UBR = LvRight.Items.Count - 1


        ' Example: 500 left rows and 20 right rows give UBL 499 and UBR 19, so the 20 right-hand
        ' hashes are cached and scanned once for each of the 500 left rows.
        If UBL > UBR Then
            ReDim AryR(UBR)
            ReDim AryRString(UBR)
            For i As Integer = 0 To UBR
                AryR(i) = LvRight.Items(i).Tag
                AryRString(i) = KmetBaseRight.Item(AryR(i)).Hash
            Next

            For kmiL As Integer = 0 To UBL
                ' Fraction done for the progress bar: with UBL 4, the values run 0, 0.25, 0.5,
                ' 0.75 and 1.
                ProgressBar.UpdateProgressBar(CSng(1 / UBL * kmiL))
                KmIterL = LvLeft.Items(kmiL).Tag
                KmRecL = KmetBaseLeft.Item(KmIterL)
                For kmiR As Integer = 0 To UBR
                    KmIterR = AryR(kmiR)
                    ' Hash equality is the only test used to pair records.
                    If KmRecL.Hash.Equals(AryRString(kmiR)) Then
                        KmRecR = KmetBaseRight.Item(KmIterR)
                        KmRecR.MergeDupe = True
                        ' The changed record is written back through the Item setter before the
                        ' left record is updated the same way.
                        KmetBaseRight.Item(KmIterR) = KmRecR
                        KmRecL.MergeDupe = True
                        KmetBaseLeft.Item(KmIterL) = KmRecL
                        ' Blue text is the visible duplicate mark; rows rebuilt later by
                        ' PopulateLeft or PopulateRight start with whatever colour
                        ' GetListViewItem4MM gives them.
                        LvLeft.Items(kmiL).ForeColor = Color.Blue
                        LvRight.Items(kmiR).ForeColor = Color.Blue
                    End If
                    If IniVerbose Then ItrCount += 1
                Next
            Next
        Else
            ' Used when the left list is not larger, including equal sizes; it does the same work
            ' with the two sides' roles swapped.
            ReDim AryL(UBL)
            ReDim AryLString(UBL)
            For i As Integer = 0 To UBL
                AryL(i) = LvLeft.Items(i).Tag
                AryLString(i) = KmetBaseLeft.Item(AryL(i)).Hash
            Next
            For kmiR As Integer = 0 To UBR
                ProgressBar.UpdateProgressBar(CSng(1 / UBR * kmiR))
                KmIterR = LvRight.Items(kmiR).Tag
                KmRecR = KmetBaseRight.Item(KmIterR)
                For kmiL As Integer = 0 To UBL
                    KmIterL = AryL(kmiL)
                    If KmRecR.Hash.Equals(AryLString(kmiL)) Then
                        KmRecL = KmetBaseLeft.Item(KmIterL)
                        KmRecL.MergeDupe = True
                        KmetBaseLeft.Item(KmIterL) = KmRecL
                        KmRecR.MergeDupe = True
                        KmetBaseRight.Item(KmIterR) = KmRecR
                        LvRight.Items(kmiR).ForeColor = Color.Blue
                        LvLeft.Items(kmiL).ForeColor = Color.Blue
                    End If
                    If IniVerbose Then ItrCount += 1
                Next
            Next
        End If
        If IniVerbose Then Form1.DefInstance.LogEntry("frmKnownMetManager.HighlightDupes: Took " & Format_Number(GetTickCount - startTime, 0) & "ms to perform " & Format_Number(ItrCount, 0) & " iterations.", True, False, "Alert..")
    End Sub

    Private Sub BtnMergeLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMergeLeft.Click
        MoveLeft()
    End Sub

    Private Sub BtnMergeRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnMergeRight.Click
        MoveRight()
    End Sub

    ''' <summary>
    ''' Saves both sides in turn, left first, with each dialog suggesting the file name from its
    ''' combo. Cancelling, or a False result from MetFile.BackupFile, stops at that step, so
    ''' stopping on the right-hand step leaves the left file already written. The overwrite prompt
    ''' is off, and the backup runs for each chosen name before its save.
    ''' </summary>
    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click

        With SaveFileDialog1
            Dim FileName As String

            .Title = "Choose a name for the Left .met file."
            .Filter = "Met Files (*.Met)|*.met|All Files (*.*)|*.*"
            .FileName = IO.Path.GetFileName(CmbPathLeft.Text)
            .InitialDirectory = CmbPathLeft.Text
            .OverwritePrompt = False
            If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                FileName = .FileName
                ' Records the folder of the chosen file in Prefs.PathLastUsedDir.
                Prefs.PathLastUsedDir = MetFile.StripDirFromString(.FileName)
            Else
                Form1.DefInstance.LogEntry("frmKnownMetManager.BtnSave_Click: Canceled", True, False, "Alert..")
                Exit Sub
            End If
            If Not (MetFile.BackupFile(FileName)) Then
                Form1.DefInstance.LogEntry("frmKnownMetManager.BtnSave_Click: Backup and consequently Save Process failed or cancelled.", True, False, "Alert..")
                Exit Sub
            End If
            ' The left list view is passed to SaveFile together with the chosen file name.
            KmetBaseLeft.SaveFile(FileName, LvLeft)

            'Save the right
            .Title = "Choose a name for the Right .met file."
            .Filter = "Met Files (*.Met)|*.met|All Files (*.*)|*.*"
            .FileName = IO.Path.GetFileName(CmbPathRight.Text)
            .InitialDirectory = CmbPathRight.Text
            .OverwritePrompt = False
            If .ShowDialog = System.Windows.Forms.DialogResult.OK Then
                FileName = .FileName
                Prefs.PathLastUsedDir = MetFile.StripDirFromString(.FileName)
            Else
                Form1.DefInstance.LogEntry("frmKnownMetManager.BtnSave_Click: Canceled", True, False, "Alert..")
                Exit Sub
            End If
            If Not (MetFile.BackupFile(FileName)) Then
                Form1.DefInstance.LogEntry("frmKnownMetManager.BtnSave_Click: Backup and consequently Save Process failed or cancelled.", True, False, "Alert..")
                Exit Sub
            End If
            KmetBaseRight.SaveFile(FileName, LvRight)

        End With

    End Sub
    ''' <summary>
    ''' Flips the selection of the focused row in each list once and then stops itself, so each
    ''' Start gives exactly one toggle.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If LvLeft.FocusedItem IsNot Nothing Then LvLeft.FocusedItem.Selected = Not (LvLeft.FocusedItem.Selected)
        If LvRight.FocusedItem IsNot Nothing Then LvRight.FocusedItem.Selected = Not (LvRight.FocusedItem.Selected)
        Timer1.Stop()
    End Sub

    ''' <summary>
    ''' Each click builds a new ListViewSorter for the clicked column and flips LvKmmLeft: Ascending
    ''' becomes Descending, Descending becomes Ascending, and None becomes Descending.
    ''' </summary>
    Private Sub LvLeft_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles LvLeft.ColumnClick

        'A good little sort for the listview.
        Dim Sort As Object = New ListViewSorter(e.Column, 6)
        Select Case LvKmmLeft
            Case SortOrder.Ascending
                LvKmmLeft = SortOrder.Descending
            Case SortOrder.Descending
                LvKmmLeft = SortOrder.Ascending
            Case SortOrder.None
                LvKmmLeft = SortOrder.Descending
        End Select

        ' Assigning a different comparer to ListViewItemSorter already makes WinForms sort the
        ' items; the Sort call below sorts them again with the same comparer.
        LvLeft.ListViewItemSorter = Sort
        If LvLeft.ListViewItemSorter Is Nothing Then
            LvLeft.ListViewItemSorter = Sort
            Exit Sub
        End If

        LvLeft.Sort()
    End Sub

    ''' <summary>
    ''' Same as the left handler, using LvKmmRight and a second sorter argument of 7.
    ''' </summary>
    Private Sub LvRight_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles LvRight.ColumnClick

        'A good little sort for the listview.
        Dim Sort As Object = New ListViewSorter(e.Column, 7)
        Select Case LvKmmRight
            Case SortOrder.Ascending
                LvKmmRight = SortOrder.Descending
            Case SortOrder.Descending
                LvKmmRight = SortOrder.Ascending
            Case SortOrder.None
                LvKmmRight = SortOrder.Descending
        End Select

        LvRight.ListViewItemSorter = Sort
        If LvRight.ListViewItemSorter Is Nothing Then
            LvRight.ListViewItemSorter = Sort
            Exit Sub
        End If

        LvRight.Sort()
    End Sub

#End Region

    ''' <summary>
    ''' Stores size and location for the next frmKnownMetManager_Load, which applies each one only
    ''' when it differs from zero.
    ''' </summary>
    Private Sub clsfrmKnownMetMerger_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        FrmDetailsKnownMetMerger.Size = Me.Size
        FrmDetailsKnownMetMerger.Location = Me.Location
    End Sub
End Class
