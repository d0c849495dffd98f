' Exports the known-file list and the client list to disk in several formats: an SFV checksum
' list, delimited text, an HTML page of links, plain link lists with CRLF or LF line ends, an HTML
' table, and a client delimited file. Every export sub follows the same flow. It sets up the
' shared SaveFileDialog on Form1, stores the chosen folder in Prefs.PathLastExportFolder, and
' deletes any existing file. It then opens a StreamWriter, walks the list view items in their
' current order, closes the writer and logs the result. Each known-file item's Tag is an index
' into KnownMetDatabase. GenerateEd2kLink and GenerateHtmlEd2kLink build the per-file ed2k links
' that several exports share.
Option Compare Text
Option Explicit On

Module OutputModule


	''' <summary>
	''' Writes an SFV file for all items in LvKnownFiles, or only the selected ones. Files whose
	''' Crc32 is Nothing are left out of both the header listing and the checksum lines.
	''' ShortFileNames switches to the short form of each file name, and ExcludePaths drops the
	''' stored path prefix.
	''' </summary>
	Public Sub OutputSfv(Optional ByVal ShortFileNames As Boolean = False, Optional ByVal ExcludePaths As Boolean = False, Optional ByVal SelectedOnly As Boolean = False)
		'
		' Creates a list of the shared files in .sfv format.
		' Note must use CRC32 value from .met
		'

		Dim strFileName As String
		Dim strCrcList As String
		Dim strCrcListLine As String
		Dim intCounter As Int32
		Dim intNumFiles As Int32
		Dim streamTxtOut As IO.StreamWriter  '  Text file to open and write to 
		Dim KnownInstance As clsKnownMetRecord '      track which known.met file we are working with 

		' The dialog is shared with the other exports, so each export resets its title, filter,
		' default name and folder before showing it.
		With Form1.DefInstance.SaveFileDialog1

			.Title = "Choose a file name for the List."

			'  set filter so only shows .sfv files
			.Filter = "Sfv files|*.sfv|" & "All Files (*.*)|*.*"

			.FileName = "MySharedFiles.sfv"
			.InitialDirectory = Prefs.PathLastExportFolder
			.OverwritePrompt = True
			If .ShowDialog() = Windows.Forms.DialogResult.OK Then
				strFileName = .FileName
				' Only a confirmed save updates the remembered export folder, so the next export
				' of any kind opens there.
				Prefs.PathLastExportFolder = StripDirFromString(strFileName)
			Else
				' On cancel the export logs and returns before any file is touched.
				Form1.DefInstance.LogEntry("OutPutModule.OutputSfv: Save cancelled.", True, False, "Alert..")
				Exit Sub
			End If

		End With

		'  if similar file exists, then we need to get rid of it.
		If IO.File.Exists(strFileName) Then
			' OverwritePrompt has already confirmed replacement. If the old file cannot be
			' deleted, for example because it is locked, the export stops before a writer is
			' opened.
			Try
				IO.File.Delete(strFileName)
			Catch
				Form1.DefInstance.LogEntry("OutPutModule.OutputSfv: Could not delete file. Process aborted: " & strFileName, True, False, "Alert..")
				Exit Sub
			End Try
		End If

		' The writer is opened only after every early exit is past, so no exit path leaves it
		' open.
		streamTxtOut = New IO.StreamWriter(strFileName)

		' Lines starting with a semicolon are comments in the SFV format, so checkers skip this
		' header.
		streamTxtOut.WriteLine("; " & "Written by " & Application.ProductName & " v" & Application.ProductVersion & " on " & Date.Now.ToLongDateString & " at " & Date.Now.ToLongTimeString)
		streamTxtOut.WriteLine("; http://www.author-site.example")
		streamTxtOut.WriteLine(";")

		' The count and the loop below must use the same collection, because the indexer at 67 or
		' 69 takes the same loop counter.
		If SelectedOnly Then
			intNumFiles = Form1.DefInstance.LvKnownFiles.SelectedItems.Count
		Else
			intNumFiles = Form1.DefInstance.LvKnownFiles.Items.Count
		End If

		For intCounter = 0 To (intNumFiles - 1)

			If SelectedOnly Then
				' The Tag holds the record's index in KnownMetDatabase, and CInt fails if a Tag is
				' missing or not numeric.
				KnownInstance = KnownMetDatabase.Item(CInt(Form1.DefInstance.LvKnownFiles.SelectedItems.Item(intCounter).Tag))
			Else
				KnownInstance = KnownMetDatabase.Item(CInt(Form1.DefInstance.LvKnownFiles.Items.Item(intCounter).Tag))
			End If

			If KnownInstance.Crc32 IsNot Nothing Then
				' Builds the commented listing of size, time and name. The size is right-aligned
				' in 12 characters, so 1234 becomes eight spaces followed by 1234.
				strCrcListLine &= "; " & KnownInstance.FileSize.ToString.PadLeft(12, " "c) & " " & FormatTime(KnownInstance.time, 2) & " " & KnownInstance.FileName & vbCrLf

				If ExcludePaths = False Then
					' The path is joined straight onto the name with no separator added, so it is
					' written exactly as stored.
					strCrcList &= KnownInstance.Path
				End If

				If ShortFileNames = True Then
					' Only the file name goes through ShortPathName. The path prefix above is left
					' unchanged.
					strCrcList &= ShortPathName(KnownInstance.FileName)
				Else
					strCrcList &= KnownInstance.FileName
				End If

				' Each checksum line takes the form "name CRC", with one space before the CRC32
				' text from BytestoString.
				strCrcList &= " " & BytestoString(KnownInstance.Crc32) & vbCrLf
			End If
		Next

		'  now write the file
		streamTxtOut.WriteLine(";")
		streamTxtOut.WriteLine("; --->")
		' The listing and the checksum lines are built in two separate strings in one pass. This
		' lets the commented block be written before the first checksum line.
		streamTxtOut.Write(strCrcListLine)
		streamTxtOut.WriteLine("; --->")
		streamTxtOut.WriteLine(";")
		streamTxtOut.WriteLine("")
		streamTxtOut.Write(strCrcList)
		streamTxtOut.Close()

		Form1.DefInstance.LogEntry("Output: .SFV file created.", True, False, "Alert..")

	End Sub

	''' <summary>
	''' Writes one delimited row per item in LvKnownFiles with path, name, size, CRC32, MD5, ed2k
	''' hash and ed2k link. The header row has the same seven columns.
	''' </summary>
	Public Sub OutputCsv()
		'
		'  Creates a csv file in selected directory that may be opened by M$ Excel (tm).
		'

		Dim KnownRef As Int32  'which entry of known.met are we working with?
		Dim datDelimeter As String
		Dim strFileName As String
		Dim intCounter As Int32
		Dim datNewLine As String
		Dim streamTxtOut As IO.StreamWriter
		Dim RequiredOutput As String

		' The delimiter and line ending come from preferences, not from the file filter, so the
		' same code writes tab, comma or other separated files.
		datDelimeter = Prefs.FormatCsvDelimiter
		datNewLine = Prefs.FormatCsvNewLine

		With Form1.DefInstance.SaveFileDialog1
			.Title = "Choose a file name for the List."
			.Filter = "Tab Delimited Text|*.txt|" & "All Files (*.*)|*.*"

			.FileName = "ed2klist.txt"

			.InitialDirectory = Prefs.PathLastExportFolder

			.OverwritePrompt = True
			If .ShowDialog() = Windows.Forms.DialogResult.OK Then
				strFileName = .FileName
				Prefs.PathLastExportFolder = StripDirFromString(strFileName)
			Else
				Form1.DefInstance.LogEntry("OutPutModule.OutputCsv: Save cancelled.", True, False, "Alert..")
				Exit Sub
			End If


		End With

		'  if similar file exists, then we need to get rid of it.
		If IO.File.Exists(strFileName) Then
			Try
				IO.File.Delete(strFileName)
			Catch
				Form1.DefInstance.LogEntry("OutPutModule.OutputCsv: Could not delete file. Process aborted: " & strFileName, True, False, "Alert..")
				Exit Sub
			End Try
		End If

		streamTxtOut = New IO.StreamWriter(strFileName)

		' Write is used instead of WriteLine so the row ends with the preferred newline rather
		' than the writer's own.
		streamTxtOut.Write("Path" & datDelimeter & "File Name" & datDelimeter & "File Size (bytes)" & datDelimeter & "Crc32" & datDelimeter & "Md5" & datDelimeter & "Ed2k Hash" & datDelimeter & "Ed2k Link" & datNewLine)

		For intCounter = 0 To (Form1.DefInstance.LvKnownFiles.Items.Count - 1)

			KnownRef = CInt(Form1.DefInstance.LvKnownFiles.Items.Item(intCounter).Tag)

			' The path and name are written unquoted, so a delimiter inside either one shifts the
			' columns for that row.
			RequiredOutput = KnownMetDatabase.Item(KnownRef).Path & datDelimeter & KnownMetDatabase.Item(KnownRef).FileName & datDelimeter & CStr(KnownMetDatabase.Item(KnownRef).FileSize) & datDelimeter & _
					BytestoString(KnownMetDatabase.Item(KnownRef).Crc32) & datDelimeter & BytestoString(KnownMetDatabase.Item(KnownRef).Md5) & datDelimeter & _
					BytestoString(KnownMetDatabase.Item(KnownRef).Hash) & datDelimeter & GenerateEd2kLink(KnownRef) & datNewLine

			streamTxtOut.Write(RequiredOutput)

		Next

		streamTxtOut.Close()
		streamTxtOut = Nothing

		Form1.DefInstance.LogEntry("Output: Csv file created.", True, False, "Alert..")

	End Sub


	''' <summary>
	''' Writes an HTML page with one anchor per known file. Each href holds the %20-escaped link
	''' from GenerateHtmlEd2kLink.
	''' </summary>
	Public Sub OutputHtml()
		'
		' Creates a text file in selected directory that contains ed2k links on each line.
		'

		Dim KnownRef As Int32
		Dim strFileName As String
		Dim intCounter As Int32
		Dim streamTxtOut As IO.StreamWriter  '  Text file to open and write to 
		Dim strHtmlEd2kLink As String

		With Form1.DefInstance.SaveFileDialog1
			.Title = "Choose a file name for the List."

			'  set filter so only shows .html files
			.Filter = "Html Files|*.html|" & "All Files (*.*)|*.*"

			.FileName = "ed2klist.html"
			.InitialDirectory = Prefs.PathLastExportFolder
			.OverwritePrompt = True
			If .ShowDialog() = Windows.Forms.DialogResult.OK Then
				strFileName = .FileName
				Prefs.PathLastExportFolder = StripDirFromString(strFileName)
			Else
				Form1.DefInstance.LogEntry("OutPutModule.OutputHtml: Save cancelled.", True, False, "Alert..")
				Exit Sub
			End If

		End With

		'  if similar file exists, then we need to get rid of it.
		If IO.File.Exists(strFileName) Then
			Try
				IO.File.Delete(strFileName)
			Catch
				Form1.DefInstance.LogEntry("OutPutModule.OutputHtml: Could not delete file. Process aborted: " & strFileName, True, False, "Alert..")
				Exit Sub
			End Try
		End If

		streamTxtOut = New IO.StreamWriter(strFileName)
		streamTxtOut.WriteLine("<html><body>")

		For intCounter = 0 To (Form1.DefInstance.LvKnownFiles.Items.Count - 1)

			KnownRef = CInt(Form1.DefInstance.LvKnownFiles.Items.Item(intCounter).Tag)

			strHtmlEd2kLink = GenerateHtmlEd2kLink(KnownRef)

			' Both the href and the visible name are HTML-encoded, so characters such as & or
			' quotes in a file name cannot break the markup.
			streamTxtOut.WriteLine("<a href=""" & System.Net.WebUtility.HtmlEncode(strHtmlEd2kLink) & """>" & System.Net.WebUtility.HtmlEncode(KnownMetDatabase.Item(KnownRef).FileName) & "</a><br>")
		Next

		streamTxtOut.WriteLine("</body></html>")
		streamTxtOut.Close()
		streamTxtOut = Nothing
		Form1.DefInstance.LogEntry("Output: Html Link File created.", True, False, "Alert..")

	End Sub


	''' <summary>
	''' Writes one space-escaped ed2k link per line, from GenerateEd2kLink, using CRLF line ends.
	''' </summary>
	Public Sub OutputPlainDos()
		'
		' Creates a text file in selected directory that contains ed2k links on each line.
		'

		Dim KnownRef As Int32
		Dim strFileName As String
		Dim intCounter As Int32
		Dim streamTxtOut As IO.StreamWriter  '  Text file to open and write to 

		With Form1.DefInstance.SaveFileDialog1

			.Title = "Choose a file name for the List."

			'  set filter so only shows .txt files
			.Filter = "Text Files|*.txt|" & "All Files (*.*)|*.*"

			.FileName = "ed2klistDos.txt"
			.InitialDirectory = Prefs.PathLastExportFolder
			.OverwritePrompt = True
			If .ShowDialog() = Windows.Forms.DialogResult.OK Then
				strFileName = .FileName
				Prefs.PathLastExportFolder = StripDirFromString(strFileName)
			Else
				Form1.DefInstance.LogEntry("OutPutModule.OutputPlainDos: Save cancelled.", True, False, "Alert..")
				Exit Sub
			End If

		End With

		'  if similar file exists, then we need to get rid of it.
		If IO.File.Exists(strFileName) Then
			Try
				IO.File.Delete(strFileName)
			Catch
				Form1.DefInstance.LogEntry("OutPutModule.OutputPlainDos: Could not delete file. Process aborted: " & strFileName, True, False, "Alert..")
				Exit Sub
			End Try
		End If

		streamTxtOut = New IO.StreamWriter(strFileName)
		' WriteLine uses the writer's NewLine, so setting it here fixes every line end in the file
		' to CRLF.
		streamTxtOut.NewLine = vbCrLf

		For intCounter = 0 To (Form1.DefInstance.LvKnownFiles.Items.Count - 1)
			KnownRef = CInt(Form1.DefInstance.LvKnownFiles.Items.Item(intCounter).Tag)
			streamTxtOut.WriteLine(GenerateEd2kLink(KnownRef))
		Next

		streamTxtOut.Close()
		streamTxtOut = Nothing
		Form1.DefInstance.LogEntry("Output: Dos Txt Link File created.", True, False, "Alert..")

	End Sub


	''' <summary>
	''' Produces the same link list as OutputPlainDos, differing only in the line ending.
	''' </summary>
	Public Sub OutputPlainUnix()
		'
		' Creates a text file in selected directory that contains ed2k links on each line.
		'

		Dim KnownRef As Int32 ' which known.met record Is that index in our database?
		Dim strFileName As String '   Name Of file we will save as 
		Dim intCounter As Int32  ' Look through all ? recods
		Dim streamTxtOut As IO.StreamWriter  '  Text file to open and write to 

		With Form1.DefInstance.SaveFileDialog1
			.Title = "Choose a file name for the List."

			'  set filter so only shows .txt files
			.Filter = "Text Files|*.txt|" & "All Files (*.*)|*.*"

			.FileName = "ed2klistNix.txt"
			.InitialDirectory = Prefs.PathLastExportFolder
			.OverwritePrompt = True
			If .ShowDialog() = Windows.Forms.DialogResult.OK Then
				strFileName = .FileName
				Prefs.PathLastExportFolder = StripDirFromString(strFileName)
			Else
				Form1.DefInstance.LogEntry("OutPutModule.OutputPlainUnix: Save cancelled.", True, False, "Alert..")
				Exit Sub
			End If

		End With

		'  if similar file exists, then we need to get rid of it.
		If IO.File.Exists(strFileName) Then
			Try
				IO.File.Delete(strFileName)
			Catch
				Form1.DefInstance.LogEntry("OutPutModule.OutputPlainUnix: Could not delete file. Process aborted: " & strFileName, True, False, "Alert..")
				Exit Sub
			End Try
		End If

		streamTxtOut = New IO.StreamWriter(strFileName)
		' With NewLine set to LF, each WriteLine ends in a single line feed.
		streamTxtOut.NewLine = vbLf

		For intCounter = 0 To (Form1.DefInstance.LvKnownFiles.Items.Count - 1)

			KnownRef = CInt(Form1.DefInstance.LvKnownFiles.Items.Item(intCounter).Tag)
			streamTxtOut.WriteLine(GenerateEd2kLink(KnownRef))
		Next

		streamTxtOut.Close()
		streamTxtOut = Nothing
		Form1.DefInstance.LogEntry("Output: Unix Txt Link File created.", True, False, "Alert..")

	End Sub


	''' <summary>
	''' Writes an HTML table with one row per known file: a linked name, size, type, hash, request
	''' count, accepted count and transferred count.
	''' </summary>
	Public Sub OutputHtmlTable()

		'
		' Creates an html file in selected directory that contains a table of the shared files.
		'

		Dim KnownRef As Int32
		Dim strFileName As String
		Dim strHtmlEd2kLink As String
		Dim intCounter As Int32
		Dim strBuffer As String
		Dim blnAltCol As Boolean
		Dim streamTxtOut As IO.StreamWriter  '  Text file to open and write to 

		With Form1.DefInstance.SaveFileDialog1

			.Title = "Choose a file name for the List."

			'  set filter so only shows .html files
			.Filter = "Html Files|*.html|" & "All Files (*.*)|*.*"

			.FileName = "ed2klistHtmlTable.html"
			.InitialDirectory = Prefs.PathLastExportFolder
			.OverwritePrompt = True
			If .ShowDialog() = Windows.Forms.DialogResult.OK Then
				strFileName = .FileName
				Prefs.PathLastExportFolder = StripDirFromString(strFileName)
			Else
				Form1.DefInstance.LogEntry("OutPutModule.OutputHtmlTable: Save cancelled.", True, False, "Alert..")
				Exit Sub
			End If

		End With

		'  if similar file exists, then we need to get rid of it.
		If IO.File.Exists(strFileName) Then
			Try
				IO.File.Delete(strFileName)
			Catch
				Form1.DefInstance.LogEntry("OutPutModule.OutputHtmlTable: Could not delete file. Process aborted: " & strFileName, True, False, "Alert..")
				Exit Sub
			End Try
		End If

		' The whole page head and the table header row are built in one buffer. The buffer ends in
		' vbCrLf and WriteLine then adds another newline, so a blank line follows it.
		strBuffer = "<html><head>" & vbCrLf & "<meta http-equiv=""Content-Type"" content=""text/html; charset=iso-8859-1""><title>Emule Shared File list</title>" & vbCrLf & "<meta name=""description"" content=""Emule shared file list."">" & vbCrLf & "<meta name=""author"" content=""Example Author"">" & vbCrLf & "<meta name=""generator"" content=""MetMedic"">" & vbCrLf & "</head>" & vbCrLf & "<body>" & vbCrLf & "<table border=""1"" bgcolor=""#CCCCCC"" width=""100%"">" & vbCrLf & "  <tr>" & vbCrLf & "    <td>File Name</td>" & vbCrLf & "    <td>Size</td>" & vbCrLf & "    <td>Type</td>" & vbCrLf & "    <td>FileID</td>" & vbCrLf & "    <td>Requests</td>" & vbCrLf & "    <td>Accepted Req.</td>" & vbCrLf & "    <td>Transferred</td>" & vbCrLf & "  </tr>" & vbCrLf

		streamTxtOut = New IO.StreamWriter(strFileName)
		streamTxtOut.WriteLine(strBuffer)

		blnAltCol = False
		For intCounter = 0 To (Form1.DefInstance.LvKnownFiles.Items.Count - 1)
			KnownRef = CInt(Form1.DefInstance.LvKnownFiles.Items.Item(intCounter).Tag)
			strHtmlEd2kLink = GenerateHtmlEd2kLink(KnownRef)


			' Row colours alternate starting with #CAD4DE. The flag flips after every row, so the
			' second row gets #FFFFFF, the third #CAD4DE, and so on.
			If blnAltCol Then
				streamTxtOut.WriteLine("  <tr bgcolor=""#FFFFFF"">")
			Else
				streamTxtOut.WriteLine("  <tr bgcolor=""#CAD4DE"">")
			End If

			blnAltCol = Not blnAltCol

			streamTxtOut.WriteLine("    <td><a href=""" & System.Net.WebUtility.HtmlEncode(strHtmlEd2kLink) & """>" & System.Net.WebUtility.HtmlEncode(KnownMetDatabase.Item(KnownRef).FileName) & "</a></td>")
			streamTxtOut.WriteLine("    <td>" & Format_Number(KnownMetDatabase.Item(KnownRef).FileSize, 0) & "</td>")
			streamTxtOut.WriteLine("    <td>" & System.Net.WebUtility.HtmlEncode(KnownMetDatabase.Item(KnownRef).FileType) & "</td>")
			' The hash cell is written as returned by BytestoString, without HTML encoding.
			streamTxtOut.WriteLine("    <td>" & BytestoString(KnownMetDatabase.Item(KnownRef).Hash) & "</td>")
			streamTxtOut.WriteLine("    <td>" & Format_Number(KnownMetDatabase.Item(KnownRef).statRequested, 0) & "</td>")
			streamTxtOut.WriteLine("    <td>" & Format_Number(KnownMetDatabase.Item(KnownRef).statAccepted, 0) & "</td>")
			streamTxtOut.WriteLine("    <td>" & Format_Number(KnownMetDatabase.Item(KnownRef).statTransferred, 0) & "</td>")

			' The embedded vbCrLf plus WriteLine's own newline leaves a blank line between rows.
			streamTxtOut.WriteLine("  </tr>" & vbCrLf)
		Next

		streamTxtOut.WriteLine("</table>")
		streamTxtOut.WriteLine("</body></html>")
		streamTxtOut.Close()

		streamTxtOut = Nothing

		Form1.DefInstance.LogEntry("Output: Tabled Html File created.", True, False, "Alert..")

	End Sub


	Public Function GenServerEd2kLink(ByVal SelServer As MainModule.ServerM) As String

		'Creates ed2k formated link of given server atributes
		GenServerEd2kLink = "ed2k://|server|" & SwitchIp(SelServer.IP) & "|" & CShortInt(SelServer.Port).ToString() & "|/"

	End Function


	''' <summary>
	''' Builds an ed2k file link for a KnownMetDatabase record with each space in the name replaced
	''' by a dot. DataRef is passed ByRef but is only read.
	''' </summary>
	Public Function GenerateEd2kLink(ByRef DataRef As Integer) As String

		Dim strLine As String
		Dim i As Integer = 0
		Dim strEscapedFilename As String = ""
		Dim strFileName As String = ""

		strLine = "ed2k://|file|"
		strFileName = KnownMetDatabase.Item(DataRef).FileName

		' Mid is 1-based, so the loop runs from 1 to the length, and an empty name gives an empty
		' escaped name. Only spaces are replaced; other characters pass through.
		For i = 1 To Len(strFileName)
			If Mid(strFileName, i, 1).Equals(" ") Then
				strEscapedFilename &= "."
			Else
				strEscapedFilename &= Mid(strFileName, i, 1)
			End If
		Next i


		strLine = strLine & strEscapedFilename & "|" & KnownMetDatabase.Item(DataRef).FileSize & "|" & BytestoString(KnownMetDatabase.Item(DataRef).Hash) & "|/"

		GenerateEd2kLink = strLine

	End Function


	''' <summary>
	''' Matches GenerateEd2kLink except that spaces become %20, keeping the name readable inside an
	''' HTML href.
	''' </summary>
	Public Function GenerateHtmlEd2kLink(ByRef DataRef As Integer) As String

		Dim strLine As String
		Dim i As Integer = 0
		Dim strEscapedFilename As String = ""
		Dim strFileName As String = ""

		strLine = "ed2k://|file|"
		strFileName = KnownMetDatabase.Item(DataRef).FileName

		For i = 1 To Len(strFileName)
			If Mid(strFileName, i, 1).Equals(" ") Then
				' Only spaces are escaped. Other characters that a URL might need escaped are left
				' as they are.
				strEscapedFilename &= "%20"
			Else
				strEscapedFilename &= Mid(strFileName, i, 1)
			End If
		Next i


		strLine = strLine & strEscapedFilename & "|" & KnownMetDatabase.Item(DataRef).FileSize & "|" & BytestoString(KnownMetDatabase.Item(DataRef).Hash) & "|/"

		GenerateHtmlEd2kLink = strLine

	End Function


	''' <summary>
	''' Writes one delimited row per item in LvClients with user hash, downloaded, uploaded, score,
	''' reverse score and a client-base label. It uses the same delimiter and newline preferences as
	''' OutputCsv.
	''' </summary>
	Public Sub OutputClientCsv()
		'
		'  Creates a csv file in selected directory that may be opened by M$ Excel (tm).
		'

		Dim LoopRef As Integer = 0
		Dim LinkRef As Integer = 0
		Dim datDelimeter As String
		Dim strFileName As String = ""
		Dim datNewLine As String
		Dim streamTxtOut As IO.StreamWriter
		Dim Temp_Ident_Renamed As String = ""
		Dim row1 As String
		Dim DummyHash As String

		datDelimeter = Prefs.FormatCsvDelimiter
		datNewLine = Prefs.FormatCsvNewLine

		With Form1.DefInstance.SaveFileDialog1

			.Title = "Choose a file name for the List."

			'  set filter so only shows .csv files
			.Filter = "Delimited Text Files|*.csv|" & "All Files (*.*)|*.*"

			.FileName = "ed2klistTab.txt"
			.InitialDirectory = Prefs.PathLastExportFolder

			.OverwritePrompt = True
			If .ShowDialog() = Windows.Forms.DialogResult.OK Then
				strFileName = .FileName
				Prefs.PathLastExportFolder = StripDirFromString(strFileName)
			Else
				Form1.DefInstance.LogEntry("OutPutModule.OutputClientCsv: Save cancelled.", True, False, "Alert..")
				Exit Sub
			End If

		End With

		'  if similar file exists, then we need to get rid of it.
		If IO.File.Exists(strFileName) Then
			Try
				IO.File.Delete(strFileName)
			Catch
				Form1.DefInstance.LogEntry("OutPutModule.OutputClientCsv: Could not delete file. Process aborted: " & strFileName, True, False, "Alert..")
				Exit Sub
			End Try
		End If

		streamTxtOut = New IO.StreamWriter(strFileName)
		streamTxtOut.Write("User Hash" & datDelimeter & "Downloaded" & datDelimeter & "Uploaded" & datDelimeter & "Score" & datDelimeter & "Reverse Score" & datDelimeter & "Client Base" & datNewLine)


		For LoopRef = 0 To (Form1.DefInstance.LvClients.Items.Count - 1)
			' The ninth column of each client row holds the record's index in ClientDatabase.List
			' as text.
			LinkRef = CInt(Form1.DefInstance.LvClients.Items.Item(LoopRef).SubItems.Item(8).Text)

			streamTxtOut.Write(BytestoString(ClientDatabase.List(LinkRef).UserHash) & datDelimeter)
			streamTxtOut.Write(CStr(ClientDatabase.List(LinkRef).Downloaded) & datDelimeter)
			streamTxtOut.Write(CStr(ClientDatabase.List(LinkRef).Uploaded) & datDelimeter)
			streamTxtOut.Write(CStr(GetScore(LinkRef)) & datDelimeter)
			streamTxtOut.Write(CStr(GetRevScore(LinkRef)) & datDelimeter)

			' Takes the 6th and 15th characters of the user hash, by 1-based Mid, and passes the
			' pair to BytestoString for the check below.
			DummyHash = CStr(Mid(ClientDatabase.List(LinkRef).UserHash, 6, 1) & Mid(ClientDatabase.List(LinkRef).UserHash, 15, 1))
			Temp_Ident_Renamed = BytestoString(DummyHash)
			row1 = Temp_Ident_Renamed
			' Option Compare Text makes these comparisons case-insensitive. Any value that matches
			' none of the three fixed strings is labelled eDonkey.
			If row1 = "4D4C" Then
				streamTxtOut.Write("Old MLDonkey" & datNewLine)
			ElseIf row1 = "0E6F" Then
				streamTxtOut.Write("eMule" & datNewLine)
			ElseIf row1 = "0D6E" Then
				streamTxtOut.Write("Old eMule" & datNewLine)
			Else
				streamTxtOut.Write("eDonkey" & datNewLine)
			End If

		Next

		streamTxtOut.Close()
		streamTxtOut = Nothing

		Form1.DefInstance.LogEntry("Csv file created.", True, False, "Alert..")

	End Sub


End Module
