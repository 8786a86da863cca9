' Lists the machine's user accounts in a ListView and measures or empties the Temp and
' internet-cache folders of the selected users. Users come from a WMI query of Win32_UserAccount,
' and each row's Local AppData path is built from the current user's own path; the scan and clear
' routines then add a subfolder to that path. A scan fills the count and megabyte columns of the
' selected rows, and the totals are then summed over all rows into labels. A clear runs a del
' command for each folder and then scans again. The column positions are fixed by ListColums, and
' mbWin10, set at load, picks which cache folder name is used.
Imports System.Security.Principal

Public Class Form1
	''' <summary>
	''' Module name passed to WriteToErrorLog so that log entries name this form.
	''' </summary>
	Private msModuleName As String = "Form1"
	''' <summary>
	''' Set once in Form1_Load and read by every internet-cache routine to choose INetCache instead
	''' of Temporary Internet Files.
	''' </summary>
	Private mbWin10 As Boolean = False

	Public Function SetStatus(sText As String, Optional cBackColor As Color = Nothing) As Boolean
		'*************************************************************************************************************
		'* Procedure: SetStatus															Date: 6/28/18		*
		'* Purpose: This function will flash a message on the status screen set by the second argument				*
		'*************************************************************************************************************
		SetStatus = False
		Try
			lblStatus.Text = sText
			' An omitted colour arrives as Nothing, which resets the label to the default button
			' face colour.
			If cBackColor = Nothing Then
				lblStatus.BackColor = SystemColors.ButtonFace
			Else
				lblStatus.BackColor = cBackColor
			End If
			lblStatus.Invalidate()

			' Repaints the form at once, so the message is visible while the long scans and
			' deletes that follow run on the UI thread.
			Refresh()
			SetStatus = True
		Catch ex As Exception
			WriteToErrorLog(msModuleName, "SetStatus", ex.Message, Erl)
		End Try
	End Function

	Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
		Me.Text = My.Application.Info.AssemblyName & ", v." & My.Application.Info.Version.ToString
		' Shows the form before the user query runs, so the window is on screen while the list
		' fills.
		Show()

		Dim iMajor As Integer
		Dim iMinor As Integer
		SetStatus("Win Ver." & GetWindowsVersion(iMajor, iMinor, 0, 0))

		'-- Are we running Windows 10
		Dim dVersion As Double = MakeZeroIfNull(iMajor & "." & iMinor)
		' The major and minor numbers are joined and parsed as a decimal: 10 and 0 give 10.0,
		' which sets the flag, while 6 and 1 give 6.1, which leaves it False.
		If dVersion >= 6.2 Then mbWin10 = True

		GetMyUsers()
		' Gives the initial ascending sort by user name once the rows exist.
		SortMyListViewByColumn(ListView1, ListColums.UserName, True)
	End Sub

	Private Function CreateWellKnownSids() As List(Of String)
		'*************************************************************************************************************
		'* Procedure: CreateWellKnownSids													Date: 9/26/19		*
		'* Purpose: This function will try to create a list of user names (sAcountNames) for every word SID		*
		'*************************************************************************************************************

		Dim result As New List(Of String)
		' iterate over all well known sid types in the WellKnownSidType enumeration
		For Each wellKnowSid As WellKnownSidType In [Enum].GetValues(GetType(WellKnownSidType))
			Dim sid As SecurityIdentifier

			' not every well known sid type will be valid for this system
			'	or can even be instantiated without a domain sid
			' cannot skip over invalid combinations ahead of time by
			'	checking whether or not an sid is account sid or not
			Try
				' Passing Nothing as the domain SID means only the types that need no domain can
				' be built; the others throw and are skipped.
				sid = New SecurityIdentifier(wellKnowSid, Nothing)
			Catch e As Exception
				Debug.WriteLine("failed to create: " + wellKnowSid.ToString())
				Continue For
			End Try

			' An empty string here means the SID could not be mapped to an account name.
			Dim translated As String = TranslateSid(sid)

			' not every value has a translation
			If Not String.IsNullOrEmpty(translated) Then
				result.Add(translated)
			End If
		Next wellKnowSid

		' Names appear in the order of the WellKnownSidType enumeration, with untranslatable types
		' left out.
		Return result
	End Function

	Private Function TranslateSid(sid As SecurityIdentifier) As String
		'*************************************************************************************************************
		'* Procedure: TranslateSid															Date: 6/28/18		*
		'*************************************************************************************************************
		Dim sResult As String = String.Empty
		Try
			' Translating to NTAccount yields a DOMAIN\name form; a failed mapping throws, and the
			' function then returns String.Empty.
			sResult = sid.Translate(GetType(NTAccount)).Value
			If sResult.Contains("Tester") Then
				Debugger.Break()
			End If
		Catch
			'not every sid can be translated
			Debug.WriteLine("failed to translate: " + sid.ToString())
		End Try

		Return sResult
	End Function


	Private Sub PrintToolStripButton_Click(sender As Object, e As EventArgs)
		'*************************************************************************************************************
		'* Procedure: PrintToolStripButton_Click											Date: 9/26/19		*
		'*************************************************************************************************************
		Try
			Dim MyUsers As List(Of String) = CreateWellKnownSids()
			For Each Name As String In MyUsers
				Dim Item As New ListViewItem
				Item.Text = Name
				ListView1.Items.Add(Item)
			Next
		Catch ex As Exception
			WriteToErrorLog(msModuleName, "PrintToolStripButton_Click", ex.Message, Erl)
		End Try
	End Sub

	''' <summary>
	''' Each value is a subitem index in ListView1, so every row built in GetMyUsers must add its
	''' subitems in exactly this order.
	''' </summary>
	Private Enum ListColums
		UserName = 0
		sID = 1
		LocalPath = 2
		TempFiles = 3
		TempSize = 4
		InternetFiles = 5
		InternetSize = 6
	End Enum

	Private Sub GetMyUsers()
		'*************************************************************************************************************
		'* Procedure: GetMyUsers																	Date: 9/27/19		*
		'* Purpose: This procedure will get a list of windows users								*
		'*************************************************************************************************************
		Try
			SetStatus("Getting Users...", Color.Yellow)
			' Clearing first means a repeated Get Users replaces the rows instead of adding
			' duplicates.
			ListView1.Items.Clear()

			Dim sLocalFolder As String = GetMyLocalFolder()
			' InStr is 1-based and Substring is 0-based, so the text starts just after the
			' backslash: MACHINE\UserA gives UserA, and a name without a backslash gives InStr 0
			' and is kept whole.
			Dim sTempUser As String = My.User.Name.Substring(InStr(My.User.Name, "\"))
			' The first folder name that is the user name, in any letter case, or starts with it and a
			' dot (UserA.PC).
			Dim rxTempUser As New Regex("\\" & Regex.Escape(sTempUser) & "(?=[\\.])", RegexOptions.IgnoreCase)

			Dim searcher As System.Management.ManagementObjectSearcher = New System.Management.ManagementObjectSearcher("SELECT * FROM Win32_UserAccount")

			For Each wmi As System.Management.ManagementObject In searcher.Get
				' sID
				Dim sName As String = wmi("name").ToString
				Dim Item As New ListViewItem(sName)
				Item.SubItems.Add(wmi("sid").ToString)
				' The other user's Local AppData path is built by swapping the current user name
				' in the current user's path, so C:\Users\UserA\AppData\Local becomes
				' C:\Users\UserB\AppData\Local. Only that one folder name is swapped.
				Dim sPath As String = rxTempUser.Replace(sLocalFolder, Function(mtUser) "\" & sName, 1)
				' The path column is left blank for users whose derived folder does not exist, and
				' every scan and clear routine skips rows with a blank path.
				If IO.Directory.Exists(sPath) Then
					Item.SubItems.Add(sPath)
				Else
					Item.SubItems.Add("")
				End If
				' -- TempFiles	
				Item.SubItems.Add("")
				'-- TempSize
				Item.SubItems.Add("")
				'-- InternetFiles
				Item.SubItems.Add("")
				'--InternetSize
				Item.SubItems.Add("")
				' The row now holds seven entries, name plus six subitems, matching ListColums 0
				' to 6.
				ListView1.Items.Add(Item)
			Next
		Catch ex As Exception
			WriteToErrorLog(msModuleName, "GetMyUsers", ex.Message, Erl)
		Finally
			' The count is shown even after an exception, so it reflects whatever rows were added
			' before the failure.
			SetStatus("Found " & ListView1.Items.Count & " users.")
		End Try
	End Sub

	Private Sub cmdGetUsers_Click(sender As Object, e As EventArgs) Handles cmdGetUsers.Click
		GetMyUsers()
	End Sub

	Private Sub GetUserFolder()
		Try
			SetStatus("Getting List of Users...", Color.LightYellow)

			For Each Item1 As ListViewItem In ListView1.Items
				Dim sID As String = Item1.SubItems(ListColums.sID).Text
				' Overwrites the derived path with the USERPROFILE value that GetTheValue reads
				' for that SID.
				Item1.SubItems(ListColums.LocalPath).Text = GetTheValue(sID)
			Next
		Catch ex As Exception
			WriteToErrorLog(msModuleName, "GetUserFolder", ex.Message, Erl)
		Finally
			SetStatus("Finished Getting List of Users.")
		End Try
	End Sub

	Private Function GetTheValue(sID As String) As String
		'*************************************************************************************************************
		'* Procedure: GetTheValue														Date: 9/27/19		*
		'* Purpose: This function will get a path to the user LOCAL folder from the registry using the user sID	*
		'*									that I put into the ListBox when the app first opens					*
		'*************************************************************************************************************
		Dim sResult As String = ""
		Try
			' The value is read from the user's Volatile Environment key under HKEY_USERS and
			' comes back as N/A when the key exists but has no USERPROFILE value. If the key
			' itself is absent, GetValue returns Nothing, the ToString call throws, and the error
			' is logged and an empty string returned.
			sResult = My.Computer.Registry.GetValue("HKEY_USERS\" & sID & "\Volatile Environment", "USERPROFILE", "N/A").ToString
		Catch ex As Exception
			WriteToErrorLog(msModuleName, "GetTheValue", ex.Message, Erl)
		End Try
		Return sResult
	End Function

	Private Function GetMyLocalFolder() As String
		Dim sResult As String = ""
		Try
			' The Local AppData entry under Shell Folders is the template path that
			' GetMyLocalFolder feeds into the user-name swap in GetMyUsers.
			sResult = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders", "Local AppData", "N/A").ToString
		Catch ex As Exception
			WriteToErrorLog(msModuleName, "GetTheValue", ex.Message, Erl)
		End Try
		Return sResult
	End Function

	Private Sub ScanTheTempFolder()
		Try
			Dim lCount As Long
			' Only selected rows are scanned; cmdGetUsersAndScan selects every row first so that
			' all users are covered.
			For Each Item1 As ListViewItem In ListView1.SelectedItems
				If Item1.SubItems(ListColums.LocalPath).Text <> "" Then
					Dim sPath As String = Item1.SubItems(ListColums.LocalPath).Text & "\Temp"
					If IO.Directory.Exists(sPath) Then
						SetStatus("Scanning " & sPath & "...", Color.Yellow)
						Dim selectedFolder As New FolderSize_class(sPath)
						selectedFolder.ScanForAllFiles()
						lCount = selectedFolder.TotalFileSize
						' Bytes are divided by one million, and storing the quotient back into the
						' Long rounds it to a whole number: 2,600,000 bytes becomes 3 and shows as
						' 3.0.
						If lCount > 0 Then lCount = lCount / 1000000
						Dim sCount As String = FormatNumber(lCount, 1, , , TriState.True)
						Item1.SubItems(ListColums.TempFiles).Text = selectedFolder.NumberOfFiles
						Item1.SubItems(ListColums.TempSize).Text = sCount
						selectedFolder = Nothing
					End If
				End If
			Next
			' Totals are recomputed over all rows, so rows scanned earlier still count toward the
			' labels.
			AddUpFiles()
		Catch ex As Exception
			WriteToErrorLog(msModuleName, "cmdScanTempFolder_Click", ex.Message, Erl)
		Finally
			SetStatus("Done Scanning")
		End Try
	End Sub

	''' <summary>
	''' ScanInternetFiles returns at once when this value is above 100, and each caller resets it to
	''' 0 first.
	''' </summary>
	Private miTimesRun As Integer = 0

	Private Sub ScanInternetFiles(Optional Windows10 As Boolean = False)
		Try
			If miTimesRun > 100 Then Exit Sub
			Dim sInternetFolder As String = "\Microsoft\Windows\Temporary Internet Files"
			' Either the argument or the load-time flag selects INetCache, so passing True forces
			' INetCache even when mbWin10 is False.
			If Windows10 = True Or mbWin10 = True Then sInternetFolder = "\Microsoft\Windows\INetCache"
			Dim lCount As Long
			For Each Item1 As ListViewItem In ListView1.SelectedItems
				If Item1.SubItems(ListColums.LocalPath).Text <> "" Then
					Dim sPath As String = Item1.SubItems(ListColums.LocalPath).Text & sInternetFolder
					If IO.Directory.Exists(sPath) Then
						SetStatus("Scanning " & sPath & "...", Color.Yellow)

						Dim selectedFolder As New FolderSize_class(sPath)
						selectedFolder.ScanForAllFiles()
						lCount = selectedFolder.TotalFileSize
						If lCount > 0 Then lCount = lCount / 1000000
						Dim sCount As String = FormatNumber(lCount, 1, , , TriState.True)
						Item1.SubItems(ListColums.InternetFiles).Text = selectedFolder.NumberOfFiles
						Item1.SubItems(ListColums.InternetSize).Text = sCount
						selectedFolder = Nothing
					End If
				End If
			Next
			' Refreshes the internet-cache total labels from every row, selected or not.
			AddUpInternetFiles()
		Catch ex As Exception
			WriteToErrorLog(msModuleName, "cmdScanTempFolder_Click", ex.Message, Erl)
		Finally
			SetStatus("Done Scanning")
		End Try
	End Sub

	Private Sub cmdScanInternetFiles_Click(sender As Object, e As EventArgs) Handles cmdScanInternetFiles.Click
		miTimesRun = 0
		ScanInternetFiles()
	End Sub

	Private Sub AddUpFiles()
		Try
			Dim lCount As Long = 0
			Dim lSize As Long = 0
			For Each Item As ListViewItem In ListView1.Items
				' Blank cells from unscanned rows parse to 0, so they add nothing to the totals.
				lCount += MakeZeroIfNull(Item.SubItems(ListColums.TempFiles).Text)
				lSize += MakeZeroIfNull(Item.SubItems(ListColums.TempSize).Text)
			Next
			lblFileCount.Text = lCount
			' The sizes summed are the already rounded megabyte values from the scans, so the
			' total is a whole number shown with one decimal.
			lblFileSize.Text = FormatNumber(lSize, 1, , , TriState.True) & " MB"
		Catch ex As Exception
			WriteToErrorLog(msModuleName, "AddUpFiles", ex.Message, Erl)
		End Try
	End Sub

	Private Sub AddUpInternetFiles()
		Try
			Dim lCount As Long = 0
			Dim lSize As Long = 0
			For Each Item As ListViewItem In ListView1.Items
				lCount += MakeZeroIfNull(Item.SubItems(ListColums.InternetFiles).Text)
				lSize += MakeZeroIfNull(Item.SubItems(ListColums.InternetSize).Text)
			Next
			lblTotalInternetFiles.Text = lCount
			lblTotalInternetSize.Text = FormatNumber(lSize, 1, , , TriState.True) & " MB"
		Catch ex As Exception
			WriteToErrorLog(msModuleName, "AddUpFiles", ex.Message, Erl)
		End Try
	End Sub

	''' <summary>
	''' Commas and spaces are stripped before parsing, so "1,234.5" returns 1234.5. Nothing returns
	''' 0, and text that is not numeric returns ValueIfNull when one is given, else 0.
	''' </summary>
	Public Function MakeZeroIfNull(oValue As Object, Optional ValueIfNull As Object = "") As Double
		Dim dValue As Double = 0
		Try
			If oValue Is Nothing Then
			Else
				oValue = oValue.ToString.Replace(",", "").Replace(" ", "")
				If IsNumeric(oValue) Then
					dValue = oValue
				Else
					If ValueIfNull <> "" Then dValue = ValueIfNull
				End If
			End If
		Catch ex As Exception
			WriteToErrorLog(msModuleName, "MakeZeroIfNull", ex.Message, Erl)
		End Try
		Return dValue
	End Function

	Private Sub ScanTempFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ScanTempFolderToolStripMenuItem.Click
		cmdScanTempFolder_Click(Nothing, Nothing)
	End Sub

	Private Sub ScanInternetFilesFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ScanInternetFilesFolderToolStripMenuItem.Click
		cmdScanInternetFiles_Click(Nothing, Nothing)
	End Sub

	Private Sub ScanFoldersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ScanFoldersToolStripMenuItem.Click
		cmdScanTempFolder_Click(Nothing, Nothing)
		' Runs the Temp scan and then the internet-cache scan on the same selection.
		cmdScanInternetFiles_Click(Nothing, Nothing)
	End Sub

	Private Sub GetUsersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles GetUsersToolStripMenuItem.Click
		GetMyUsers()
	End Sub

	Private Sub ClearMyFolder(MyFolder As String)
		Dim sPath As String = DoubleQuoteMyPath(MyFolder & "\*.*")
		' del with /f also removes read-only files, /s recurses into subfolders and /q suppresses
		' the confirmation prompt; only files are deleted, so the folder tree remains.
		Dim sCommand As String = "del /f /s /q " & sPath
		Dim sFileName As String = ""
		Try
			' The command is written as a batch file in the running user's Local AppData and
			' handed to RunAsBatchFile.
			sFileName = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData) & "\ClearMyFolder.bat"
			SetStatus("Clearing " & MyFolder & "...", Color.Yellow)
			RunAsBatchFile(sCommand, sFileName, AppWinStyle.NormalFocus, True, 60)
		Catch ex As Exception
			WriteToErrorLog(msModuleName, "ClearMyFolder", ex.Message & vbNewLine & "Command: " & sCommand, Erl)
		Finally
		End Try
	End Sub

	Private Sub ClearTempFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearTempFolderToolStripMenuItem.Click
		Try
			Cursor = Cursors.WaitCursor
			For Each Item1 As ListViewItem In ListView1.SelectedItems
				If Item1.SubItems(ListColums.LocalPath).Text <> "" Then
					Dim sPath As String = Item1.SubItems(ListColums.LocalPath).Text & "\Temp"
					If IO.Directory.Exists(sPath) Then
						ClearMyFolder(sPath)
					End If
				End If
			Next
		Catch ex As Exception
			WriteToErrorLog(msModuleName, "ClearTempFolderToolStripMenuItem_Click", ex.Message, Erl)
		Finally
			' Placed in Finally so the size columns are rescanned even if a delete failed part
			' way.
			ScanTheTempFolder()
			Cursor = Cursors.Default
		End Try
	End Sub

	Private Sub cmdGetUsersAndScan_Click(sender As Object, e As EventArgs) Handles cmdGetUsersAndScan.Click
		GetMyUsers()
		' Selecting every row lets the scan routines, which act only on SelectedItems, cover all
		' users; the selection is removed again once both scans finish.
		SelectUnselectListViewItems(ListView1, True)
		ScanTheTempFolder()
		miTimesRun = 0
		ScanInternetFiles()
		SelectUnselectListViewItems(ListView1, False)
	End Sub

	Private Sub cmdScanTempFolder_Click(sender As Object, e As EventArgs) Handles cmdScanTempFolder.Click
		ScanTheTempFolder()
	End Sub

	Private Sub ClearInternetFolder(Optional Windows10 As Boolean = False)
		' The numbered line labels in this block are what Erl reports to WriteToErrorLog when an
		' exception is caught.
		Try
10:			Cursor = Cursors.WaitCursor
20:			Dim sInternetFolder As String = "\Microsoft\Windows\Temporary Internet Files"
30:			If Windows10 = True Or mbWin10 = True Then
40:				sInternetFolder = "\Microsoft\Windows\INetCache"
			End If
60:			For Each Item1 As ListViewItem In ListView1.SelectedItems
70:				If Item1.SubItems(ListColums.LocalPath).Text <> "" Then
80:					Dim sPath As String = Item1.SubItems(ListColums.LocalPath).Text & sInternetFolder
90:					If IO.Directory.Exists(sPath) Then
100:					ClearMyFolder(sPath)
110:
					End If
				End If
			Next
		Catch ex As Exception
			WriteToErrorLog(msModuleName, "ClearTempFolderToolStripMenuItem_Click", ex.Message, Erl)
		Finally
			' The reset lets the rescan run, so the cleared folders show their new counts.
			miTimesRun = 0
			ScanInternetFiles()
			Cursor = Cursors.Default
		End Try
	End Sub

	Private Sub ClearInternetFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearInternetFolderToolStripMenuItem.Click
		ClearInternetFolder()
		' The second call forces INetCache, so on machines where mbWin10 is False both cache
		' folder names are cleared; when it is True the same folder is cleared twice.
		ClearInternetFolder(True)
	End Sub

	Private Sub ListView1_ColumnClick(sender As Object, e As ColumnClickEventArgs) Handles ListView1.ColumnClick
		' False here asks SortMyListViewByColumn for a click-driven sort of the clicked column,
		' unlike the fixed ascending sort at load.
		SortMyListViewByColumn(ListView1, e.Column, False)
	End Sub

	Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged

	End Sub

	Private Sub ExploreTempFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExploreTempFolderToolStripMenuItem.Click
		Try
			If ListView1.SelectedItems.Count > 0 Then
				If ListView1.SelectedItems(0).SubItems(ListColums.LocalPath).Text <> "" Then
					Dim sPath As String = ListView1.SelectedItems(0).SubItems(ListColums.LocalPath).Text & "\Temp"
					' Only the first selected row is used; the folder path is handed to the shell,
					' which opens it.
					Process.Start(sPath)
				End If
			End If
		Catch ex As Exception
			WriteToErrorLog(msModuleName, "ExploreTempFolderToolStripMenuItem_Click", ex.Message, Erl)
		End Try
	End Sub

	Private Sub ExplorerInternetFolderToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ExplorerInternetFolderToolStripMenuItem.Click
		Try
			If ListView1.SelectedItems.Count > 0 Then
				Dim sInternetFolder As String = "\Microsoft\Windows\Temporary Internet Files"
				' Unlike the clear menu, this uses only the load-time flag to pick the cache
				' folder name.
				If mbWin10 = True Then sInternetFolder = "\Microsoft\Windows\INetCache"
				If ListView1.SelectedItems(0).SubItems(ListColums.LocalPath).Text <> "" Then
					Dim sPath As String = ListView1.SelectedItems(0).SubItems(ListColums.LocalPath).Text & sInternetFolder
					Process.Start(sPath)
				End If
			End If
		Catch ex As Exception
			WriteToErrorLog(msModuleName, "ExploreTempFolderToolStripMenuItem_Click", ex.Message, Erl)
		End Try
	End Sub

	Private Sub ClearAllFoldersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ClearAllFoldersToolStripMenuItem.Click
		ClearTempFolderToolStripMenuItem_Click(Nothing, Nothing)
		' Temp is cleared and rescanned first; then both cache folder names are cleared, each
		' followed by its own internet-cache rescan.
		ClearInternetFolder()
		ClearInternetFolder(True)
	End Sub

	Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click
		UpdateThisApplication(lblStatus)
	End Sub
End Class
