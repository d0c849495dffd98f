Option Compare Text
Partial Friend Class Form1
	Inherits System.Windows.Forms.Form

#Region "New Entry Log"
	'================================================
	'===================================
	'==============================

	'======note.....===================================
	' use LogEntry(,,,,) which brings together
	' displaying error to user, and writing to log file. simplifies programming in long run.
	'======================================================

	'	The sub that writes to the log list and status bar, and optionally to the log file
	'================================================
	'===================================
	'==============================
	Public Sub LogEntry(ByRef LogSt As String, Optional ByVal ShowInStatusBar As Boolean = True, Optional ByVal ShowBasicDialog As Boolean = False, Optional ByVal MessageBoxTitle As String = "Alert..")
		' Nothing is shown or written while the form is initializing.
		If IsInitializing Then Exit Sub
		Dim Filepathnumber As Integer
		Dim lastItem As Integer
		Dim lvItemStore As ListViewItem
		lastItem = LvLog.Items.Count
		'SHORT STATUS BAR MESSAGE
		' Part of decimal to make sure that if divided number is NOT a round number
		'then its not rounded up, making something longer than needed.
		If ShowInStatusBar = True Then
			' The test allows width/6 characters but the cut keeps only width/8, so a long message
			' always fits with room for the dots. For a 240-pixel panel, text over 40 characters
			' is cut to 30 plus "...". Because the length is above width/6, the Substring never
			' runs past the end.
			If Len(LogSt) > StatusBar1.Panels(0).Width / 6 Then
				'5.4 for width 97 with 140 chars, use 6 for 17, and 7 for 13.
				' these are based on using < that figure. thus for 6, anything less than 6
				' characters wide before it hits the ">" separator. gets shown in status bar right away.
				StatusBar1.Panels(0).Text = LogSt.Substring(0, CInt(StatusBar1.Panels(0).Width / 8)) & "..."
				'put output in status bar.
			Else
				StatusBar1.Panels(0).Text = LogSt
				'put output in status bar.
			End If
			StatusBar1.Panels(0).Icon = IconArray(0) 'show green info icon.
		End If

		If ShowBasicDialog Then
			' we can create a message box to be shown as a dialog here if we wish
			' its arguments are selected variables.
			Dim resI As Integer = InStr(LogSt, ":") 'check if 2 colons used. if so get rid of extra part..
			Dim resultF As String
			' InStr gives the 1-based position of the first colon, or 0 when there is none. The
			' length passed is what remains after that colon. For RecordException's text, the
			' first colon follows "Information follows", so the dialog leaves out that opening
			' sentence.
			If resI >= 0 Then
				resultF = MyRight(LogSt, Len(LogSt) - resI)
			Else
				resultF = LogSt
			End If

			Result = CInt(MsgBox(resultF, MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1 + MsgBoxStyle.Information, MessageBoxTitle))
		End If

		'LOG MESSAGE------------------------------------------------------------------------------
		If lastItem > 0 Then
			If LogSt = LvLog.Items(lastItem - 1).SubItems(2).Text Then
				' The count column only ever holds numbers written by this sub, so CInt can parse
				' it.
				LvLog.Items.Item(lastItem - 1).SubItems(1).Text = CStr(CInt(LvLog.Items.Item(lastItem - 1).SubItems(1).Text) + 1)
				LvLog.Items.Item(lastItem - 1).Text = TimeString
				' A merged repeat returns before the disk write, so only the first of a run of
				' identical messages reaches log.txt. The row colour is not flipped either, so the
				' stripes stay even.
				Exit Sub
			End If
		End If

		lvItemStore = New ListViewItem
		' Only new rows flip the colour, so the log alternates between plain and
		' Prefs.LogListAlternateColour.
		If ColourSwitch Then lvItemStore.BackColor = System.Drawing.Color.FromArgb(Prefs.LogListAlternateColour)
		ColourSwitch = Not ColourSwitch

		lvItemStore.Text = TimeString
		lvItemStore.SubItems.Add("1")
		lvItemStore.SubItems.Add(LogSt)

		LvLog.Items.Add(lvItemStore)

		'------------------------------------------------------------------------------
		'------------------------------------------------------------------------------
		'------------------------------------------------------------------------------
		If Prefs.LogFileWritetoDisk Then
			Filepathnumber = FreeFile()
			' LogSt is ByRef. A caller that passes a variable gets it back with the date, time and
			' line break added in front.
			LogSt = DateString & " " & TimeString & " " & LogSt & vbCrLf
			' Append mode creates log.txt beside the executable if it is missing. FreeFile picks a
			' file number not already open, and the file is closed straight after each write.
			FileOpen(Filepathnumber, Application.StartupPath & "\log.txt", OpenMode.Append)
			Print(Filepathnumber, LogSt)
			FileClose(Filepathnumber)
		End If
	End Sub
#End Region

	'-------------------------------------------------------------------------------------------------------------------
	' Here we define a function to assist in the showing/not showing of FE areas
	'-------------------------------------------------------------------------------------------------------------------
#Region "Define Window Size for given Areas"
	Private Sub MainToolBar_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles MainToolBar.ButtonClick
		If IsProcessing = True Then
			LogEntry("Toolbar: Disabled while processing..")
			Exit Sub
		End If

		' Options and News open their own windows and return early. Pushed buttons, visible panels
		' and the path combo stay as they were.
		If e.Button.Tag.Equals("options") Then
			If IniVerbose Then LogEntry("MainToolbar: Options button pressed")
			Dim options As New FrmOptions
			options.ShowDialog(DefInstance)
			CType(options, System.IDisposable).Dispose()
			Exit Sub
		End If

		If e.Button.Tag.Equals("news") Then
			If IniVerbose Then LogEntry("MainToolbar: News button pressed")
			Dim releases As New frmReleases
			releases.Show()
			Exit Sub
		End If


		Dim Count As Integer
		DefInstance.SuspendLayout()

		'SUSPEND PATH CHANGES AS THEY INFLUENCE THE CONTENT OF THE PATH COBO, ON INITIALISATION THIS
		'CAUSES CHANGES TOO THUS A DEADLOCK CONDITION ARISES (MULTIPLICATION OF ENTRIES IN CMBPATH)
		CmbMainPath.Items.Clear()

		'UNPUSH EACH BUTTON
		For Count = 0 To MainToolBar.Buttons.Count - 1
			If MainToolBar.Buttons.Item(Count).Pushed = True Then
				MainToolBar.Buttons.Item(Count).Pushed = False
			End If
		Next Count

		e.Button.Pushed = True 'PUSH CURRENT BUTTON VARIABLE

		'CHECK BUTTONS AND APPLY ACTIONS

		' NOW EXPAND SINGLE FORM ACCORDINGLY
		If FrameKnown.Visible = True Then FrameKnown.Visible = False
		If FrmClients.Visible = True Then FrmClients.Visible = False
		If FrmDownloads.Visible = True Then FrmDownloads.Visible = False
		If FrmRepair.Visible = True Then FrmRepair.Visible = False
		If FrmServer.Visible = True Then FrmServer.Visible = False
		If FrmLog.Visible = True Then FrmLog.Visible = False
		If FrmFriends.Visible = True Then FrmFriends.Visible = False
		If FrmIpFilter.Visible = True Then FrmIpFilter.Visible = False

		' This Select Case on the Tag object compares as text under Option Compare Text. The
		' Tag.Equals checks above are exact matches.
		Select Case e.Button.Tag
			Case "known"
				FrameKnown.Visible = True
				If IniVerbose Then LogEntry("MainToolbar: Known button pressed")
			Case "downloads"
				FrmDownloads.Visible = True
				If IniVerbose Then LogEntry("MainToolbar: Downloads button pressed")
			Case "clients"
				FrmClients.Visible = True
				If IniVerbose Then LogEntry("MainToolbar: Clients button pressed")
			Case "friends"
				FrmFriends.Visible = True
				If IniVerbose Then LogEntry("MainToolbar: Friends button pressed")
			Case "server"
				FrmServer.Visible = True
				If IniVerbose Then LogEntry("MainToolbar: Server button pressed")
			Case "ipfilter"
				FrmIpFilter.Visible = True
				If IniVerbose Then LogEntry("MainToolbar: IpFilter button pressed")
			Case "repair"
				FrmRepair.Visible = True
				If IniVerbose Then LogEntry("MainToolbar: Repair button pressed")
			Case "log"
				FrmLog.Visible = True
				If IniVerbose Then LogEntry("MainToolbar: Log button pressed")
		End Select

		If IniVerbose Then LogEntry("MainToolbar: Call CmbMainPath_Used(False)..")
		' False makes the combo take slot 0 of the new panel's array. The text still in the combo
		' belongs to the panel just left and must not be stored under the new one.
		CmbMainPath_Used(False)

		DefInstance.ResumeLayout()

		If IniVerbose Then LogEntry("MainToolbar: Call UpdateCount()..")

		'AND POPULATE EACH RESPECTIVE DENTRYAL CMBPATH
		'This is by association to CmbMainPath_LostFocus event
		UpdateCount()
	End Sub

	Private Sub CmbMainPath_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmbMainPath.Leave
		If IniVerbose Then LogEntry("CmbMainPath: Lost Focus")
		CmbMainPath_Used()
	End Sub

	Private Sub CmbMainPath_Enter_Pressed(ByVal sender As Object, ByVal e As KeyEventArgs) Handles CmbMainPath.KeyDown
		If e.KeyData = Keys.Return Then
			If IniVerbose Then LogEntry("CmbMainPath: Enter Pressed")
			CmbMainPath_Used()
		End If
	End Sub

	Private Sub CmbMainPath_item_changed(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CmbMainPath.MouseUp
		If IniVerbose Then LogEntry("CmbMainPath: Mouse up event triggered")
	End Sub

	'This checks the contents of each CmbMainPath and empties it.
	'then it repopulates it with the info held in memory
	'must be called whenever switching between child forms
	Public Sub CmbMainPath_Used(Optional ByVal AddToArray As Boolean = True)
		If DefInstance.IsInitializing Then Exit Sub
		Dim ErrMsg As String
		Dim Count As Integer

		' The list is emptied first; otherwise each call would add the stored paths again.
		CmbMainPath.Items.Clear()

		Try
			'I.E IF A CERTAIN BUTTON IS PUSHED IN, DISPLAY ITS ASSOCIATED DENTRY FILE DETAILS IN THE CMBPATH AVAILABLE
			If FrameKnown.Visible = True Then
				If AddToArray = True Then
					AddPathArray(Prefs.IniKnownMet, CmbMainPath.Text, False)
				Else
					CmbMainPath.Text = Prefs.IniKnownMet(0)
				End If

				' The list is filled from the highest slot down to 0, and empty slots are skipped.
				' Slot 0 is the path shown as the combo text when a panel is switched to.
				For Count = Prefs.IniKnownMet.GetUpperBound(0) To 0 Step -1
					If Prefs.IniKnownMet(Count) <> vbNullString Then
						CmbMainPath.Items.Add(Prefs.IniKnownMet(Count))
					End If
				Next Count
			ElseIf FrmClients.Visible = True Then
				If AddToArray = True Then
					AddPathArray(Prefs.IniClientMet, CmbMainPath.Text, False)
				Else
					CmbMainPath.Text = Prefs.IniClientMet(0)
				End If

				For Count = Prefs.IniClientMet.GetUpperBound(0) To 0 Step -1
					If Prefs.IniClientMet(Count) <> vbNullString Then
						CmbMainPath.Items.Add(Prefs.IniClientMet(Count))
					End If
				Next Count
			ElseIf FrmDownloads.Visible = True Then
				If AddToArray = True Then
					AddPathArray(Prefs.IniPartMet, CmbMainPath.Text, True)
				Else
					CmbMainPath.Text = Prefs.IniPartMet(0)
				End If

				For Count = Prefs.IniPartMet.GetUpperBound(0) To 0 Step -1
					If Prefs.IniPartMet(Count) <> vbNullString Then
						CmbMainPath.Items.Add(Prefs.IniPartMet(Count))
					End If
				Next Count
			ElseIf FrmServer.Visible = True Then
				If AddToArray = True Then
					AddPathArray(Prefs.IniServerMet, CmbMainPath.Text, False)
				Else
					CmbMainPath.Text = Prefs.IniServerMet(0)
				End If

				For Count = Prefs.IniServerMet.GetUpperBound(0) To 0 Step -1
					If Prefs.IniServerMet(Count) <> vbNullString Then
						CmbMainPath.Items.Add(Prefs.IniServerMet(Count))
					End If
				Next Count
			ElseIf FrmFriends.Visible = True Then
				If AddToArray = True Then
					AddPathArray(Prefs.IniFriendsMet, CmbMainPath.Text, False)
				Else
					CmbMainPath.Text = Prefs.IniFriendsMet(0)
				End If

				For Count = Prefs.IniFriendsMet.GetUpperBound(0) To 0 Step -1
					If Prefs.IniFriendsMet(Count) <> vbNullString Then
						CmbMainPath.Items.Add(Prefs.IniFriendsMet(Count))
					End If
				Next Count
			ElseIf FrmIpFilter.Visible = True Then
				If AddToArray = True Then
					AddPathArray(Prefs.IniIpFilter, CmbMainPath.Text, False)
				Else
					CmbMainPath.Text = Prefs.IniIpFilter(0)
				End If

				For Count = Prefs.IniIpFilter.GetUpperBound(0) To 0 Step -1
					If Prefs.IniIpFilter(Count) <> vbNullString Then
						CmbMainPath.Items.Add(Prefs.IniIpFilter(Count))
					End If
				Next Count
			End If
		Catch ex As System.ArgumentNullException
			' The log keeps the combo text and the items already added when the exception
			' occurred.
			ErrMsg = "System.ArgumentNullException occured in CmbMainPath_Used." & vbCrLf & CmbMainPath.Text & vbCrLf
			For Count = 0 To CmbMainPath.Items.Count - 1
				ErrMsg += CmbMainPath.Items.Item(Count) + vbCrLf
			Next
			ErrMsg = ErrMsg & ex.ToString
			LogEntry(ErrMsg)
		Catch ex As System.Exception
			RecordException("CmbMainPath_Used", ex, "none")
		End Try
	End Sub

	Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
		' Increments the exclamation mark icon to next increment
		IconCounter = IconCounter + 1
		'  if we reach last icon then restart the count
		If IconCounter = 5 Then IconCounter = 1
		' show current icon
		StatusBar1.Panels(0).Icon = IconArray(IconCounter)
	End Sub

	Private Sub BtnBrowse_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnBrowse.MouseHover
		If GrpColoursSpring = True Then
			LogEntry("Well done, you made it all the way here without the Info box hiding itself. How bored are you?")
		End If
	End Sub

	Private Sub BtnIpId_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnIpId.Click
		Dim Value As String
		Dim IpInLong As Long

		Value = TxtIp.Text
		If NumberOperations.CheckIP(Value) = False Then Exit Sub
		IpInLong = NumberOperations.ByteSwap(NumberOperations.SwitchIp64(Value))
		' Values up to &HFFFFFF (16,777,215) are marked as a low ID.
		If IpInLong <= &HFFFFFF Then
			'Low Id
			TxtId.Text = IpInLong.ToString & " (Low Id!!)"
		Else
			TxtId.Text = IpInLong.ToString
		End If
	End Sub

	Private Sub BtnIdIp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnIdIp.Click
		Dim StoreIp As Long

		Try
			' CLng throws on text that is not a number. The Catch then leaves TxtIp unchanged.
			StoreIp = NumberOperations.ByteSwap(CLng(TxtId.Text))

			' A low Id is an Id up to &HFFFFFF, as BtnIpId_Click marks it.
			If CLng(TxtId.Text) <= &HFFFFFF Then
				TxtIp.Text = NumberOperations.SwitchIp64(StoreIp) & " (Low Id!!)"
			Else
				TxtIp.Text = NumberOperations.SwitchIp64(StoreIp)
			End If
		Catch
			Exit Sub
		End Try
	End Sub


	' Highlights a piece of a ProgressBar at most recent Gap.Start/Gap.Finish
	'INSERT WAIT FLAG TO AVOID OVERLAP WITH OPEN DOWNLOADS

	Private Sub ProgressBar_onPaint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Picture1.Paint
		PaintProgressBar(e.Graphics)
	End Sub


#End Region

	'-------------------------------------------------------------------------------------------------------------------
	' SECTION FOR PROGRESSBAR (both download and "other" versions
	' METHOD: if a target min/max cannot be >= to  9728000 (largest emule downloaded file) then declare nesearest precision
	' value as an Integer or better still a Long.
	' we could alternatively pass a fraction back too, but then fraction has to be multipled by PicRange
	' each time passed back not used as an integer. this may be as duff as this way, either way in code.
	'-------------------------------------------------------------------------------------------------------------------
#Region "Progress Bar Procedure"

	' Paints Progress from Gaps strings of selected file
	'INSERT WAIT FLAG TO AVOID OVERLAP WITH OPEN DOWNLOADS
	Public Sub PaintProgressBar(ByVal ProgBar As Graphics, Optional ByVal Id As Integer = -1, Optional ByVal HighlightGap As Integer = -1)
		Dim GapArea As RectangleF
		Dim PbarArea As RectangleF
		Dim PicRatio As Single
		Dim Tmp As Double
		Dim I As Long
		Dim MaxPR As Long
		Dim Highlight As Boolean = (HighlightGap <> -1)
		'-----------------------------------------------

		ProgBar.CompositingMode = Drawing2D.CompositingMode.SourceOver
		ProgBar.Clear(Picture1.BackColor)

		If LvDownLoads.Items.Count = 0 Or LvDownLoads.SelectedItems.Count = 0 Then
			' gets here when adding a download with empty 1kb file (no gaps)
			Exit Sub
		End If
		If Id = -1 Then Id = CInt(LvDownLoads.SelectedItems(0).Tag)
		' Id must lie between 0 and the last record of the part.met database.
		If Id < 0 Or Id > PartMetDatabase.ListCount Then
			Exit Sub
		End If
		' This runs on every repaint. Repeated repaints of one file collapse into a single log row
		' through LogEntry's repeat counting.
		LogEntry("Part.met: " & PartMetDatabase(Id).FileName)


		' With nothing transferred the whole bar is red. MaxPR stays 0, so the grid below is
		' skipped.
		If PartMetDatabase(Id).Transferred = 0 Then
			ProgBar.Clear(Color.Red)
		Else
			PbarArea = ProgBar.VisibleClipBounds
			' PicRange is set to the file size, in bytes.
			MaxPR = PartMetDatabase(Id).FileSize
			' PicRatio is pixels per byte. With a 300-pixel bar and a 9,728,000-byte file, a gap
			' starting at byte 4,864,000 is drawn from x = 150.
			PicRatio = PbarArea.Width / MaxPR
			PicRange = MaxPR
			'-------------------------------------------------
			' Paint all Gaps from Gap arraylist.
			'-------------------------------------------------
			For I = 1 To PartMetDatabase(Id).Gaps.Count
				GapArea.X = CSng(PicRatio * PartMetDatabase(Id).Gaps.Item(I).Start64)
				GapArea.Y = 0
				GapArea.Width = CSng(PicRatio * (PartMetDatabase(Id).Gaps.Item(I).Finish64 - PartMetDatabase(Id).Gaps.Item(I).Start64))
				GapArea.Height = PbarArea.Height

				If Highlight And (HighlightGap = I) Then
					ProgBar.FillRectangle(Brushes.Green, GapArea)
				Else
					ProgBar.FillRectangle(Brushes.Blue, GapArea)
				End If
			Next

		End If

		' Grid lines come every 9500 * 1024 = 9,728,000 bytes, starting at byte 1. A
		' 30,000,000-byte file gets lines at 1, 9,728,001, 19,456,001 and 29,184,001.
		If MaxPR >= PartSize Then
			Using GridPen As New Pen(Color.FromArgb(128, 255, 255, 255))
				For I = 1 To MaxPR Step PartSize
					Tmp = I * PicRatio
					ProgBar.DrawLine(GridPen, CSng(Tmp), 0, CSng(Tmp), PbarArea.Height)
				Next I
			End Using
		End If
	End Sub
#End Region
	'-------------------------------------------------------------------------------------------------------------------


	'-------------------------------------------------------------------------------------------------------------------
	' Below routine is for dealing with incoming exceptions to the program
	'
	'	METHOD: 
	'       shows error icon in status bar to show error occuring
	'   main details of error are written to the log and shown in a dialog
	'-------------------------------------------------------------------------------------------------------------------
#Region "Record Exceptions in log"
	''' <summary>
	''' The icon timer is stopped first so its next tick cannot replace the error icon (index 5).
	''' The error icon stays while the modal dialog in LogEntry is open, and the cycling starts
	''' again afterwards.
	''' </summary>
	Public Sub RecordException(ByVal Sender As String, ByVal Ex As System.Exception, Optional ByVal Extra As String = "none")
		Timer1.Enabled = False
		StatusBar1.Panels(0).Icon = IconArray(5)
		LogEntry("Error Caught. This message is saved to the log. Information follows:" & vbCrLf & "Sending Function: " & Sender & vbCrLf & "Error Message: " & Ex.Message & vbCrLf & "Target Method: " & Ex.TargetSite.Name & vbCrLf & "Stack Trace:" & vbCrLf & Ex.StackTrace & vbCrLf & "Extra Info:" & Extra, True, True, "Exception Caught!")
		Timer1.Enabled = True
	End Sub
#End Region
	'-------------------------------------------------------------------------------------------------------------------

	'======================================================================================================================================
	' copy lines to clipboard
	' inserts a crlf after each line
	'=======================================================================================================================================
#Region "Copy Lines In Log"
	Private Sub LvLog_ItemClick(ByVal sender As Object, ByVal e As EventArgs) Handles LvLog.Click
		' Under Mono a right click's button-up arrives after its context menu has closed, when Clear may
		' have emptied the list.
		If LvLog.SelectedItems.Count = 0 Then Exit Sub
		'ANY LISTVIEWITEM CAN BE ACCESSED THROUGH LVLOG.ITEMS(n).TEXT OR SUBITEMS(N).TEXT
		TxtLog.Text = LvLog.SelectedItems(0).SubItems(2).Text
	End Sub

	Private Sub LvLog_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LvLog.SelectedIndexChanged
		Try
			'ANY LISTVIEWITEM CAN BE ACCESSED THROUGH LVLOG.ITEMS(N).TEXT OR SUBITEMS(N).TEXT
			TxtLog.Text = LvLog.SelectedItems(0).SubItems(2).Text
		Catch
		End Try
	End Sub

	' copies lines REALLY fast. can copy everything in the listbox if you wished.
	' so maybe best not to leave the clear listbox item in menu or could cause accidents.
	Private Sub mnuLogCopyLines_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLogCopyLines.Click
		Dim ClipboardObject As DataObject
		Dim CopyIt As String
		Dim Counter As Integer
		Dim mh As ListView.SelectedListViewItemCollection
		mh = LvLog.SelectedItems
		'------------------------------------------------------------------------
		' count through each line of console and concatenate to end (d,t,text)
		'------------------------------------------------------------------------
		For Counter = 0 To mh.Count - 1
			' Each selected row is copied as time,count,text on its own line.
			CopyIt = CopyIt & mh.Item(Counter).Text & "," & _
			mh.Item(Counter).SubItems(1).Text & "," & _
			mh.Item(Counter).SubItems(2).Text & vbCrLf
		Next
		mh = Nothing
		ClipboardObject = New DataObject
		ClipboardObject.SetData(DataFormats.Text, CopyIt)
		Clipboard.SetDataObject(ClipboardObject)
		' After the loop, Counter equals the number of selected rows.
		LogEntry(CStr(Counter) & " lines copied to clipboard.")
	End Sub

	'this is in separate sub now so that user can right click and just
	'select clear log from context menu..clears info box for tidyness as well
	Private Sub mnuLogClear_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLogClear.Click
		LvLog.Items.Clear()
		TxtLog.Clear()
		' once window emptied, try and clear up some prime ram space.
		System.GC.Collect()
	End Sub

	Private Sub mnuLogSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLogSelectAll.Click
		' Highlights the whole log.
		Dim Counter As Integer
		LvLog.BeginUpdate()
		For Counter = 0 To LvLog.Items.Count - 1
			LvLog.Items.Item(Counter).Selected = True
		Next Counter
		LvLog.EndUpdate()
	End Sub

#End Region

	Private Sub TbcInfoPanel_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TbcInfoPanel.MouseHover
		' Highlights current group of information by quick hovering over title area
		If GrpColoursSpring = False Then GrpColoursSpring = True
	End Sub
	''' <summary>
	''' Hovering over any of these labels sets GrpColoursSpring. While it is set, hovering over
	''' BtnBrowse logs a message. Entering the known-files list or its panel clears it again.
	''' </summary>
	Private Sub TabPgColours_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPgColours.MouseHover
		If GrpColoursSpring = False Then GrpColoursSpring = True
	End Sub

	' Specific
	Private Sub LblColourKey1_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblColourKey1.MouseHover
		If GrpColoursSpring = False Then GrpColoursSpring = True
	End Sub
	Private Sub LblColourKey2_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblColourKey2.MouseHover
		If GrpColoursSpring = False Then GrpColoursSpring = True
	End Sub
	Private Sub LblColourKey3_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblColourKey3.MouseHover
		If GrpColoursSpring = False Then GrpColoursSpring = True
	End Sub
	Private Sub LblColourKey4_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblColourKey4.MouseHover
		If GrpColoursSpring = False Then GrpColoursSpring = True
	End Sub
	Private Sub LblColourKey5_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblColourKey5.MouseHover
		If GrpColoursSpring = False Then GrpColoursSpring = True
	End Sub
	Private Sub LblStats_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblStats.MouseHover
		If GrpColoursSpring = False Then GrpColoursSpring = True
	End Sub

	' Dealing with Revert on browse
	Private Sub LvKnownFiles_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LvKnownFiles.MouseEnter
		If GrpColoursSpring = True Then
			GrpColoursSpring = False
		End If
	End Sub
	' Dealing with Revert on browse when mouse apon panel controls `(without text` inside)
	Private Sub PnlKnownOptions_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PnlKnownOptions.MouseEnter
		If GrpColoursSpring = True Then
			GrpColoursSpring = False
		End If
	End Sub

#Region "Paint History"
	'=====================================================================================
	'====================================================================================
	' if connected then called by timer regardless of selected item, updates each req file's progress
	Public Sub PaintProgressBarPH(ByVal ProgBar As Graphics, Optional ByVal Id As Integer = -1, Optional ByVal HighlightGap As Integer = -1)
		Dim PbarArea As RectangleF
		Dim PicRatio As Single
		Dim I As Long
		Dim MaxPR As Long
		Dim GapString As clsKnownMetRecord.strPartHistory

		ProgBar.CompositingMode = Drawing2D.CompositingMode.SourceOver

		' Unlike PaintProgressBar, nothing is cleared before this exit, so whatever was drawn
		' before stays on screen.
		If LvKnownFiles.Items.Count = 0 Or LvKnownFiles.SelectedItems.Count = 0 Then
			' nothing to paint on area
			Exit Sub
		End If
		If Id = -1 Then Id = CInt(LvKnownFiles.SelectedItems(0).Tag)

		' An empty history clears to the background and leaves MaxPR at 0, so no grid is drawn.
		If KnownMetDatabase(Id).PartHistory.Count = 0 Then
			ProgBar.Clear(Picture1.BackColor)
		Else
			'mybackground
			ProgBar.Clear(Color.Black)

			PbarArea = ProgBar.VisibleClipBounds
			MaxPR = KnownMetDatabase(Id).FileSize
			PicRatio = PbarArea.Width / MaxPR

			'--- ProgressBar range
			PicRange = MaxPR

			Dim x1 As Single, x2 As Single
			Dim y1 As Single, y2 As Single
			Dim bsh As SolidBrush
			Dim cnt As Single, cntr As Single

			' count by amount used rather than repeated doubledowns.combined.
			' there is no easy way of inc repeated area files ..no info saved. but needs something
			cntr = KnownMetDatabase(Id).PartHistoryPeakCount
			' cntr becomes 1 / peak, so each part's count is scaled against the most requested
			' part. If the peak is 0, cntr stays 0 and every part uses the lightest colour.
			If cntr > 0 Then
				cntr = CSng(1 / cntr)
			End If

			'===============================================================================
			For I = 1 To KnownMetDatabase(Id).PartHistory.Count
				GapString = CType(KnownMetDatabase(Id).PartHistory.Item(I), clsKnownMetRecord.strPartHistory)

				x1 = CInt(PicRatio * GapString.Start)
				y1 = 0
				' x2 is a width, not a right edge, because FillRectangle takes x, y, width,
				' height. Both values are rounded to whole pixels.
				x2 = CInt(PicRatio * (GapString.Finish - GapString.Start))
				y2 = PbarArea.Height

				cnt = cntr * GapString.Count
				' The cap keeps the green value between 0 and 204. With a peak of 4, a part
				' counted once gives 0.25, so green = 153. Parts at the peak draw pure blue (0, 0,
				' 255).
				If cnt > 1 Then
					cnt = 1
				End If

				bsh = New SolidBrush(Color.FromArgb(255, 0, CInt(204 * (1 - cnt)), 255))
				ProgBar.FillRectangle(bsh, x1, y1, x2, y2) ' draw bar representing file part down
				bsh.Dispose()
			Next ' fo all gaps
			'===============================================================================


		End If

		If MaxPR >= PartSize Then ' draw division grid if big file
			Using GridPen As New Pen(Color.FromArgb(128, 255, 255, 255))
				For I = 1 To MaxPR Step PartSize
					Dim x1 As Single = I * PicRatio
					ProgBar.DrawLine(GridPen, x1, 0, x1, PbarArea.Height)
				Next
			End Using
		End If

	End Sub

#End Region

	Private Sub LvKnownFiles_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LvKnownFiles.SelectedIndexChanged
		' Drawing on CreateGraphics is not part of the box's own Paint, so it is lost whenever the
		' control repaints itself.
		Using PhGraphics As Graphics = PicMainProgBar.CreateGraphics
			PaintProgressBarPH(PhGraphics)
		End Using
	End Sub

End Class 'END OF FORM1
