Imports Microsoft.Win32

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test points the current user's "Local AppData" value, written as Windows writes it, into a
''' scratch folder whose path holds a space, where two accounts of /etc/passwd have their Temp and
''' Temporary Internet Files folders, and opens Form1 as the program does: its Load lists the
''' accounts. The login user's own folder is left out. The accounts' parent folder is named like
''' C:\Users for an account named User: the login name with an s.
''' </summary>
Public Class Form1Tests
    Implements IDisposable
    ''' <summary>
    ''' The tests point the form at their folders through the "Local AppData" value under this key;
    ''' the constructor sets it and Dispose puts back what was there.
    ''' </summary>
    Private Const msShellFolders As String = "Software\Microsoft\Windows\CurrentVersion\Explorer\Shell Folders"
    Private Const msInternetFolder As String = "\Microsoft\Windows\Temporary Internet Files"
    ''' <summary>
    ''' A fresh GUID keeps runs apart, and the space in the name means every expected path in the
    ''' batch lines below must be quoted.
    ''' </summary>
    Private msRoot As String = IO.Path.Combine(IO.Path.GetTempPath(), "ClearAllTempFiles Tests " & Guid.NewGuid.ToString("N"))
    Private msUsers As String = (msRoot & "\" & Environment.UserName & "s").Replace("/"c, "\"c)
    ''' <summary>
    ''' This holds the previous value, or Nothing when the value was absent, and Dispose restores
    ''' it.
    ''' </summary>
    Private moOldLocalAppData As Object = Registry.CurrentUser.OpenSubKey(msShellFolders)?.GetValue("Local AppData")
    ''' <summary>
    ''' This is every account name, the login user included; the form is expected to list exactly
    ''' these.
    ''' </summary>
    Private msAccounts() As String = IO.File.ReadAllLines("/etc/passwd").Select(Function(sLine) sLine.Split(":"c)(0)).ToArray
    Private msLogin As String = Environment.UserName
    Private msUserA As String
    Private msUserB As String
    Private frmMain As Form1

    Public Sub New()
        ' At least two accounts besides the login user are needed, otherwise indexing throws
        ' before any test runs.
        Dim sOthers() As String = msAccounts.Where(Function(sName) sName <> msLogin).ToArray
        msUserA = sOthers(0)
        msUserB = sOthers(1)
        ' A's Temp folder holds 2,600,000 bytes in two files, one of them in a subfolder, and its
        ' Internet folder holds 1,800,000 bytes, also in two files, so the per-row counts and
        ' sizes differ.
        MakeFile(LocalOf(msUserA) & "\Temp\a.tmp", 2000000)
        MakeFile(LocalOf(msUserA) & "\Temp\sub\b.tmp", 600000)
        MakeFile(LocalOf(msUserA) & msInternetFolder & "\x.dat", 1400000)
        MakeFile(LocalOf(msUserA) & msInternetFolder & "\cache\y.dat", 400000)
        ' B has one file in each folder: 1,200,000 and 3,700,000 bytes.
        MakeFile(LocalOf(msUserB) & "\Temp\only.tmp", 1200000)
        MakeFile(LocalOf(msUserB) & msInternetFolder & "\z.dat", 3700000)
        ' Only the login user's own folder is given, and A's and B's folders are expected to be
        ' found beside it under msUsers.
        Registry.CurrentUser.CreateSubKey(msShellFolders).SetValue("Local AppData", LocalOf(msLogin))
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(BatchFile))
        ' This makes Thread.CurrentPrincipal a WindowsPrincipal for the current identity before
        ' the form is created.
        AppDomain.CurrentDomain.SetPrincipalPolicy(Security.Principal.PrincipalPolicy.WindowsPrincipal)
        frmMain = New Form1
        frmMain.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        frmMain.Dispose()
        Using rkShellFolders As RegistryKey = Registry.CurrentUser.CreateSubKey(msShellFolders)
            ' DeleteValue with False does not throw if the value is already gone.
            If moOldLocalAppData Is Nothing Then
                rkShellFolders.DeleteValue("Local AppData", False)
            Else
                rkShellFolders.SetValue("Local AppData", moOldLocalAppData)
            End If
        End Using
        IO.Directory.Delete(msRoot, True)
        IO.File.Delete(BatchFile)
    End Sub

    Private Function LocalOf(sUser As String) As String
        Return msUsers & "\" & sUser & "\AppData\Local"
    End Function

    Private Sub MakeFile(sFile As String, lBytes As Long)
        ' Paths are built with backslashes to match what the form shows, and they are turned into
        ' real separators only here, so the files land in actual subfolders.
        sFile = sFile.Replace("\"c, IO.Path.DirectorySeparatorChar)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(sFile))
        Using fsFile As New IO.FileStream(sFile, IO.FileMode.Create)
            ' SetLength gives the file its size without writing its contents.
            fsFile.SetLength(lBytes)
        End Using
    End Sub

    Private Function Row(sName As String) As ListViewItem
        ' Single fails the test if the name is missing or appears twice.
        Return frmMain.ListView1.Items.Cast(Of ListViewItem).Single(Function(lviRow) lviRow.Text = sName)
    End Function

    ''' <summary>Temp files, Temp size, Internet files and Internet size of a row.</summary>
    Private Function Figures(sName As String) As String()
        ' SubItems(0) is the name and SubItems(2) the folder, so skipping three leaves the four
        ' scan columns.
        Return Row(sName).SubItems.Cast(Of ListViewItem.ListViewSubItem).Skip(3).Select(Function(lsiCell) lsiCell.Text).ToArray
    End Function

    Private Sub SelectRows(ParamArray sNames() As String)
        For Each lviRow As ListViewItem In frmMain.ListView1.Items
            ' Every other row is deselected, so each click acts only on the rows named.
            lviRow.Selected = sNames.Contains(lviRow.Text)
        Next
    End Sub

    Private ReadOnly Property BatchFile As String
        Get
            Return IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "ClearMyFolder.bat")
        End Get
    End Property

    Private Sub AssertEveryUserListed()
        Dim sNames() As String = frmMain.ListView1.Items.Cast(Of ListViewItem).Select(Function(lviRow) lviRow.Text).ToArray
        ' The names are compared as sets first, and then the displayed order is checked to be
        ' ascending under String.Compare.
        Assert.Equal(msAccounts.OrderBy(Function(sName) sName), sNames.OrderBy(Function(sName) sName))
        For i As Integer = 1 To sNames.Length - 1
            Assert.True(String.Compare(sNames(i - 1), sNames(i)) <= 0, sNames(i - 1) & " before " & sNames(i))
        Next
        For Each sName As String In sNames
            ' Only A and B have folders on disk, so every other account, the login user included,
            ' is expected with an empty folder cell.
            Dim sExpected As String = If(sName = msUserA OrElse sName = msUserB, LocalOf(sName), "")
            Assert.Equal(sExpected, Row(sName).SubItems(2).Text)
        Next
        ' The count covers every account, the login user too.
        Assert.Equal("Found " & msAccounts.Length & " users.", frmMain.lblStatus.Text)
    End Sub

    <Fact>
    Public Sub StartAndGetUsersListEveryAccountByNameWithItsFolder()
        AssertEveryUserListed()
        ' Both the toolbar button and the menu item must rebuild the list after it has been
        ' emptied.
        For Each tsiGetUsers As ToolStripItem In {frmMain.cmdGetUsers, frmMain.GetUsersToolStripMenuItem}
            frmMain.ListView1.Items.Clear()
            frmMain.lblStatus.Text = ""
            tsiGetUsers.PerformClick()
            AssertEveryUserListed()
        Next
        ' The login user's folder name written in capitals still gives each account its own folder.
        MakeFile(LocalOf(msLogin.ToUpper) & "\Temp\own.tmp", 1)
        Registry.CurrentUser.CreateSubKey(msShellFolders).SetValue("Local AppData", LocalOf(msLogin.ToUpper))
        frmMain.cmdGetUsers.PerformClick()
        AssertEveryUserListed()
    End Sub

    ''' <summary>Scans B from the toolbar, then A and the login user (no folder) from the context menu.</summary>
    Private Sub ScanBThenAAndLogin(tsiToolbar As ToolStripItem, tsiMenu As ToolStripItem)
        SelectRows(msUserB)
        ' The second scan, run from the menu, must keep B's figures from the first scan.
        tsiToolbar.PerformClick()
        SelectRows(msUserA, msLogin)
        tsiMenu.PerformClick()
    End Sub

    <Fact>
    Public Sub ScanTempFillsTheSelectedRowsAndTotalsAllRows()
        ScanBThenAAndLogin(frmMain.cmdScanTempFolder, frmMain.ScanTempFolderToolStripMenuItem)
        ' A's 2,600,000 Temp bytes show as 3.0 and B's 1,200,000 bytes as 1.0, and the Internet
        ' columns stay blank because only Temp was scanned.
        Assert.Equal({"2", "3.0", "", ""}, Figures(msUserA))
        Assert.Equal({"1", "1.0", "", ""}, Figures(msUserB))
        ' The login user has no folder here, so its row stays blank even though it was selected.
        Assert.Equal({"", "", "", ""}, Figures(msLogin))
        ' The totals cover all rows: 2 + 1 files.
        Assert.Equal("3", frmMain.lblFileCount.Text)
        Assert.Equal("4.0 MB", frmMain.lblFileSize.Text)
    End Sub

    <Fact>
    Public Sub ScanInternetFillsTheSelectedRowsAndTotalsAllRows()
        ScanBThenAAndLogin(frmMain.cmdScanInternetFiles, frmMain.ScanInternetFilesFolderToolStripMenuItem)
        ' A's 1,800,000 Internet bytes show as 2.0 and B's 3,700,000 bytes as 4.0, and the total
        ' expected below for the 5,500,000 bytes is 6.0 MB.
        Assert.Equal({"", "", "2", "2.0"}, Figures(msUserA))
        Assert.Equal({"", "", "1", "4.0"}, Figures(msUserB))
        Assert.Equal({"", "", "", ""}, Figures(msLogin))
        Assert.Equal("3", frmMain.lblTotalInternetFiles.Text)
        Assert.Equal("6.0 MB", frmMain.lblTotalInternetSize.Text)
    End Sub

    <Fact>
    Public Sub ScanAllFoldersScansBothFoldersOfTheSelectedRows()
        SelectRows(msUserA)
        frmMain.ScanFoldersToolStripMenuItem.PerformClick()
        Assert.Equal({"2", "3.0", "2", "2.0"}, Figures(msUserA))
        ' B was not selected, so it stays unscanned.
        Assert.Equal({"", "", "", ""}, Figures(msUserB))
    End Sub

    <Fact>
    Public Sub GetUsersAndScanScansEveryRowAndClearsTheSelection()
        SelectRows(msUserA)
        ' Only A is selected beforehand, so the figures expected for B show that this command
        ' scans every row regardless of selection.
        frmMain.cmdGetUsersAndScan.PerformClick()
        Assert.Equal({"2", "3.0", "2", "2.0"}, Figures(msUserA))
        Assert.Equal({"1", "1.0", "1", "4.0"}, Figures(msUserB))
        Assert.Equal({"", "", "", ""}, Figures(msLogin))
        Assert.Empty(frmMain.ListView1.SelectedItems)
        Assert.Equal("6.0 MB", frmMain.lblTotalInternetSize.Text)
    End Sub

    ''' <summary>Clicks a column header as a user does, with xdotool, and lets the form handle it.</summary>
    Private Sub ClickHeader(iColumn As Integer)
        ' The column's left edge is the sum of the widths of the columns before it, and the point
        ' 20 pixels in and 8 down falls inside the header.
        Dim iLeft As Integer = frmMain.ListView1.Columns.Cast(Of ColumnHeader).Take(iColumn).Sum(Function(chColumn) chColumn.Width)
        Dim ptHeader As Drawing.Point = frmMain.ListView1.PointToScreen(New Drawing.Point(iLeft + 20, 8))
        ' This needs xdotool and a display, so the click reaches the form as a real mouse click.
        Process.Start("xdotool", "mousemove " & ptHeader.X & " " & ptHeader.Y & " click 1").WaitForExit()
        Dim swWait As Stopwatch = Stopwatch.StartNew
        ' Messages are pumped for a second so the click is dispatched and handled before the
        ' assertions run.
        While swWait.ElapsedMilliseconds < 1000
            Application.DoEvents()
        End While
    End Sub

    <Fact>
    Public Sub HeaderClickSortsByThatColumnAndASecondClickReverses()
        SelectRows(msUserA, msUserB)
        frmMain.ScanTempFolderToolStripMenuItem.PerformClick()
        ' Column 3 is the Temp file count: after the first click, A (2 files) and then B (1 file)
        ' lead the list, ahead of the rows with no count.
        ClickHeader(3)
        Assert.Equal({msUserA, msUserB}, {frmMain.ListView1.Items(0).Text, frmMain.ListView1.Items(1).Text})
        ' The second click reverses the order, so B and then A end the list.
        ClickHeader(3)
        Dim iLast As Integer = frmMain.ListView1.Items.Count - 1
        Assert.Equal({msUserB, msUserA}, {frmMain.ListView1.Items(iLast - 1).Text, frmMain.ListView1.Items(iLast).Text})
    End Sub

    Private Function ClickAndReadBatch(tsiClear As ToolStripItem) As String
        SelectRows(msUserA)
        tsiClear.PerformClick()
        ' TrimEnd drops the trailing line break.
        Return IO.File.ReadAllText(BatchFile).TrimEnd
    End Function

    <Fact>
    Public Sub ClearTempFolderWritesTheDelLineAndRescans()
        ' The path contains a space, so it is expected in double quotes, and the rescan still
        ' finds A's two Temp files.
        Assert.Equal("del /f /s /q """ & LocalOf(msUserA) & "\Temp\*.*""", ClickAndReadBatch(frmMain.ClearTempFolderToolStripMenuItem))
        Assert.Equal({"2", "3.0", "", ""}, Figures(msUserA))
    End Sub

    <Fact>
    Public Sub ClearInternetFolderWritesTheDelLineAndRescans()
        Assert.Equal("del /f /s /q """ & LocalOf(msUserA) & msInternetFolder & "\*.*""", ClickAndReadBatch(frmMain.ClearInternetFolderToolStripMenuItem))
        Assert.Equal({"", "", "2", "2.0"}, Figures(msUserA))
    End Sub

    <Fact>
    Public Sub ClearAllFoldersClearsTheInternetFolderLastAndRescansBoth()
        ' The whole batch file equals the Internet line alone, so no Temp line may remain in it
        ' after Clear All.
        Assert.Equal("del /f /s /q """ & LocalOf(msUserA) & msInternetFolder & "\*.*""", ClickAndReadBatch(frmMain.ClearAllFoldersToolStripMenuItem))
        Assert.Equal({"2", "3.0", "2", "2.0"}, Figures(msUserA))
    End Sub
End Class
