<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
	Inherits System.Windows.Forms.Form

	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		Try
			If disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.  
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
		Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
		Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.lblStatus = New System.Windows.Forms.ToolStripStatusLabel()
		Me.ToolStripStatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.ToolStripStatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.lblFileCount = New System.Windows.Forms.ToolStripStatusLabel()
		Me.ToolStripStatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.ToolStripStatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.lblFileSize = New System.Windows.Forms.ToolStripStatusLabel()
		Me.ToolStripStatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.ToolStripStatusLabel7 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.lblTotalInternetFiles = New System.Windows.Forms.ToolStripStatusLabel()
		Me.ToolStripStatusLabel9 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.ToolStripStatusLabel10 = New System.Windows.Forms.ToolStripStatusLabel()
		Me.lblTotalInternetSize = New System.Windows.Forms.ToolStripStatusLabel()
		Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
		Me.cmdGetUsers = New System.Windows.Forms.ToolStripButton()
		Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
		Me.cmdScanTempFolder = New System.Windows.Forms.ToolStripButton()
		Me.cmdScanInternetFiles = New System.Windows.Forms.ToolStripButton()
		Me.cmdGetUsersAndScan = New System.Windows.Forms.ToolStripButton()
		Me.ListView1 = New System.Windows.Forms.ListView()
		Me.Name_c = New System.Windows.Forms.ColumnHeader()
		Me.sID = New System.Windows.Forms.ColumnHeader()
		Me.RootFolder_c = New System.Windows.Forms.ColumnHeader()
		Me.Temp_Files_c = New System.Windows.Forms.ColumnHeader()
		Me.Temp_Size_c = New System.Windows.Forms.ColumnHeader()
		Me.Internet_Files_c = New System.Windows.Forms.ColumnHeader()
		Me.Internet_Size_c = New System.Windows.Forms.ColumnHeader()
		Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.GetUsersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
		Me.ScanTempFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.ScanInternetFilesFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.ScanFoldersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
		Me.ClearTempFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.ClearInternetFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.ClearAllFoldersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator()
		Me.ExploreTempFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.ExplorerInternetFolderToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.cmdUpdate = New System.Windows.Forms.ToolStripButton()
		Me.StatusStrip1.SuspendLayout()
		Me.ToolStrip1.SuspendLayout()
		Me.ContextMenuStrip1.SuspendLayout()
		Me.SuspendLayout()
		'
		'StatusStrip1
		'
		Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1, Me.lblStatus, Me.ToolStripStatusLabel2, Me.ToolStripStatusLabel3, Me.lblFileCount, Me.ToolStripStatusLabel4, Me.ToolStripStatusLabel5, Me.lblFileSize, Me.ToolStripStatusLabel6, Me.ToolStripStatusLabel7, Me.lblTotalInternetFiles, Me.ToolStripStatusLabel9, Me.ToolStripStatusLabel10, Me.lblTotalInternetSize})
		Me.StatusStrip1.Location = New System.Drawing.Point(0, 417)
		Me.StatusStrip1.Name = "StatusStrip1"
		Me.StatusStrip1.Size = New System.Drawing.Size(587, 22)
		Me.StatusStrip1.TabIndex = 0
		Me.StatusStrip1.Text = "StatusStrip1"
		'
		'ToolStripStatusLabel1
		'
		Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
		Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(42, 17)
		Me.ToolStripStatusLabel1.Text = "Status:"
		'
		'lblStatus
		'
		Me.lblStatus.Name = "lblStatus"
		Me.lblStatus.Size = New System.Drawing.Size(29, 17)
		Me.lblStatus.Text = "N/A"
		'
		'ToolStripStatusLabel2
		'
		Me.ToolStripStatusLabel2.Name = "ToolStripStatusLabel2"
		Me.ToolStripStatusLabel2.Size = New System.Drawing.Size(10, 17)
		Me.ToolStripStatusLabel2.Text = "|"
		'
		'ToolStripStatusLabel3
		'
		Me.ToolStripStatusLabel3.Name = "ToolStripStatusLabel3"
		Me.ToolStripStatusLabel3.Size = New System.Drawing.Size(58, 17)
		Me.ToolStripStatusLabel3.Text = "Total Files"
		'
		'lblFileCount
		'
		Me.lblFileCount.Name = "lblFileCount"
		Me.lblFileCount.Size = New System.Drawing.Size(13, 17)
		Me.lblFileCount.Text = "0"
		'
		'ToolStripStatusLabel4
		'
		Me.ToolStripStatusLabel4.Name = "ToolStripStatusLabel4"
		Me.ToolStripStatusLabel4.Size = New System.Drawing.Size(10, 17)
		Me.ToolStripStatusLabel4.Text = "|"
		'
		'ToolStripStatusLabel5
		'
		Me.ToolStripStatusLabel5.Name = "ToolStripStatusLabel5"
		Me.ToolStripStatusLabel5.Size = New System.Drawing.Size(76, 17)
		Me.ToolStripStatusLabel5.Text = "Total File Size"
		'
		'lblFileSize
		'
		Me.lblFileSize.Name = "lblFileSize"
		Me.lblFileSize.Size = New System.Drawing.Size(13, 17)
		Me.lblFileSize.Text = "0"
		'
		'ToolStripStatusLabel6
		'
		Me.ToolStripStatusLabel6.Name = "ToolStripStatusLabel6"
		Me.ToolStripStatusLabel6.Size = New System.Drawing.Size(10, 17)
		Me.ToolStripStatusLabel6.Text = "|"
		'
		'ToolStripStatusLabel7
		'
		Me.ToolStripStatusLabel7.Name = "ToolStripStatusLabel7"
		Me.ToolStripStatusLabel7.Size = New System.Drawing.Size(102, 17)
		Me.ToolStripStatusLabel7.Text = "Total Internet Files"
		'
		'lblTotalInternetFiles
		'
		Me.lblTotalInternetFiles.Name = "lblTotalInternetFiles"
		Me.lblTotalInternetFiles.Size = New System.Drawing.Size(13, 17)
		Me.lblTotalInternetFiles.Text = "0"
		'
		'ToolStripStatusLabel9
		'
		Me.ToolStripStatusLabel9.Name = "ToolStripStatusLabel9"
		Me.ToolStripStatusLabel9.Size = New System.Drawing.Size(10, 17)
		Me.ToolStripStatusLabel9.Text = "|"
		'
		'ToolStripStatusLabel10
		'
		Me.ToolStripStatusLabel10.Name = "ToolStripStatusLabel10"
		Me.ToolStripStatusLabel10.Size = New System.Drawing.Size(99, 17)
		Me.ToolStripStatusLabel10.Text = "Total Internet Size"
		'
		'lblTotalInternetSize
		'
		Me.lblTotalInternetSize.Name = "lblTotalInternetSize"
		Me.lblTotalInternetSize.Size = New System.Drawing.Size(13, 17)
		Me.lblTotalInternetSize.Text = "0"
		'
		'ToolStrip1
		'
		Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.cmdGetUsers, Me.ToolStripSeparator1, Me.cmdScanTempFolder, Me.cmdScanInternetFiles, Me.cmdUpdate, Me.cmdGetUsersAndScan})
		Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
		Me.ToolStrip1.Name = "ToolStrip1"
		Me.ToolStrip1.Size = New System.Drawing.Size(587, 25)
		Me.ToolStrip1.TabIndex = 1
		Me.ToolStrip1.Text = "ToolStrip1"
		'
		'cmdGetUsers
		'
		Me.cmdGetUsers.Image = CType(resources.GetObject("cmdGetUsers.Image"), System.Drawing.Image)
		Me.cmdGetUsers.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.cmdGetUsers.Name = "cmdGetUsers"
		Me.cmdGetUsers.Size = New System.Drawing.Size(76, 22)
		Me.cmdGetUsers.Text = "&Get Users"
		'
		'ToolStripSeparator1
		'
		Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
		Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
		'
		'cmdScanTempFolder
		'
		Me.cmdScanTempFolder.Image = CType(resources.GetObject("cmdScanTempFolder.Image"), System.Drawing.Image)
		Me.cmdScanTempFolder.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.cmdScanTempFolder.Name = "cmdScanTempFolder"
		Me.cmdScanTempFolder.Size = New System.Drawing.Size(84, 22)
		Me.cmdScanTempFolder.Text = "Scan Temp"
		'
		'cmdScanInternetFiles
		'
		Me.cmdScanInternetFiles.Image = CType(resources.GetObject("cmdScanInternetFiles.Image"), System.Drawing.Image)
		Me.cmdScanInternetFiles.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.cmdScanInternetFiles.Name = "cmdScanInternetFiles"
		Me.cmdScanInternetFiles.Size = New System.Drawing.Size(96, 22)
		Me.cmdScanInternetFiles.Text = "Scan Internet"
		'
		'cmdGetUsersAndScan
		'
		Me.cmdGetUsersAndScan.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
		Me.cmdGetUsersAndScan.Image = CType(resources.GetObject("cmdGetUsersAndScan.Image"), System.Drawing.Image)
		Me.cmdGetUsersAndScan.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.cmdGetUsersAndScan.Name = "cmdGetUsersAndScan"
		Me.cmdGetUsersAndScan.Size = New System.Drawing.Size(170, 22)
		Me.cmdGetUsersAndScan.Text = "Get Users &And Scan Folders"
		'
		'ListView1
		'
		Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Name_c, Me.sID, Me.RootFolder_c, Me.Temp_Files_c, Me.Temp_Size_c, Me.Internet_Files_c, Me.Internet_Size_c})
		Me.ListView1.ContextMenuStrip = Me.ContextMenuStrip1
		Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ListView1.FullRowSelect = True
		Me.ListView1.HideSelection = False
		Me.ListView1.Location = New System.Drawing.Point(0, 25)
		Me.ListView1.Name = "ListView1"
		Me.ListView1.Size = New System.Drawing.Size(587, 392)
		Me.ListView1.TabIndex = 2
		Me.ListView1.UseCompatibleStateImageBehavior = False
		Me.ListView1.View = System.Windows.Forms.View.Details
		'
		'Name_c
		'
		Me.Name_c.Text = "Name"
		Me.Name_c.Width = 149
		'
		'sID
		'
		Me.sID.Text = "sID"
		Me.sID.Width = 0
		'
		'RootFolder_c
		'
		Me.RootFolder_c.Text = "Root Folder"
		Me.RootFolder_c.Width = 0
		'
		'Temp_Files_c
		'
		Me.Temp_Files_c.Text = "Temp Files"
		Me.Temp_Files_c.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.Temp_Files_c.Width = 100
		'
		'Temp_Size_c
		'
		Me.Temp_Size_c.Text = "Temp Size in Meg"
		Me.Temp_Size_c.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.Temp_Size_c.Width = 100
		'
		'Internet_Files_c
		'
		Me.Internet_Files_c.Text = "Internet Files"
		Me.Internet_Files_c.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.Internet_Files_c.Width = 100
		'
		'Internet_Size_c
		'
		Me.Internet_Size_c.Text = "Internet in Meg"
		Me.Internet_Size_c.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.Internet_Size_c.Width = 100
		'
		'ContextMenuStrip1
		'
		Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GetUsersToolStripMenuItem, Me.ToolStripMenuItem1, Me.ScanTempFolderToolStripMenuItem, Me.ScanInternetFilesFolderToolStripMenuItem, Me.ScanFoldersToolStripMenuItem, Me.ToolStripMenuItem2, Me.ClearTempFolderToolStripMenuItem, Me.ClearInternetFolderToolStripMenuItem, Me.ClearAllFoldersToolStripMenuItem, Me.ToolStripMenuItem3, Me.ExploreTempFolderToolStripMenuItem, Me.ExplorerInternetFolderToolStripMenuItem})
		Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
		Me.ContextMenuStrip1.Size = New System.Drawing.Size(206, 220)
		'
		'GetUsersToolStripMenuItem
		'
		Me.GetUsersToolStripMenuItem.Name = "GetUsersToolStripMenuItem"
		Me.GetUsersToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
		Me.GetUsersToolStripMenuItem.Text = "Get Users"
		'
		'ToolStripMenuItem1
		'
		Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
		Me.ToolStripMenuItem1.Size = New System.Drawing.Size(202, 6)
		'
		'ScanTempFolderToolStripMenuItem
		'
		Me.ScanTempFolderToolStripMenuItem.Name = "ScanTempFolderToolStripMenuItem"
		Me.ScanTempFolderToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
		Me.ScanTempFolderToolStripMenuItem.Text = "Scan Temp Folder"
		'
		'ScanInternetFilesFolderToolStripMenuItem
		'
		Me.ScanInternetFilesFolderToolStripMenuItem.Name = "ScanInternetFilesFolderToolStripMenuItem"
		Me.ScanInternetFilesFolderToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
		Me.ScanInternetFilesFolderToolStripMenuItem.Text = "Scan Internet Files Folder"
		'
		'ScanFoldersToolStripMenuItem
		'
		Me.ScanFoldersToolStripMenuItem.Name = "ScanFoldersToolStripMenuItem"
		Me.ScanFoldersToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
		Me.ScanFoldersToolStripMenuItem.Text = "Scan All Folders"
		'
		'ToolStripMenuItem2
		'
		Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
		Me.ToolStripMenuItem2.Size = New System.Drawing.Size(202, 6)
		'
		'ClearTempFolderToolStripMenuItem
		'
		Me.ClearTempFolderToolStripMenuItem.Name = "ClearTempFolderToolStripMenuItem"
		Me.ClearTempFolderToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
		Me.ClearTempFolderToolStripMenuItem.Text = "Clear Temp Folder"
		'
		'ClearInternetFolderToolStripMenuItem
		'
		Me.ClearInternetFolderToolStripMenuItem.Name = "ClearInternetFolderToolStripMenuItem"
		Me.ClearInternetFolderToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
		Me.ClearInternetFolderToolStripMenuItem.Text = "Clear Internet Folder"
		'
		'ClearAllFoldersToolStripMenuItem
		'
		Me.ClearAllFoldersToolStripMenuItem.Name = "ClearAllFoldersToolStripMenuItem"
		Me.ClearAllFoldersToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
		Me.ClearAllFoldersToolStripMenuItem.Text = "Clear All Folders"
		'
		'ToolStripMenuItem3
		'
		Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
		Me.ToolStripMenuItem3.Size = New System.Drawing.Size(202, 6)
		'
		'ExploreTempFolderToolStripMenuItem
		'
		Me.ExploreTempFolderToolStripMenuItem.Name = "ExploreTempFolderToolStripMenuItem"
		Me.ExploreTempFolderToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
		Me.ExploreTempFolderToolStripMenuItem.Text = "Explore Temp Folder"
		'
		'ExplorerInternetFolderToolStripMenuItem
		'
		Me.ExplorerInternetFolderToolStripMenuItem.Name = "ExplorerInternetFolderToolStripMenuItem"
		Me.ExplorerInternetFolderToolStripMenuItem.Size = New System.Drawing.Size(205, 22)
		Me.ExplorerInternetFolderToolStripMenuItem.Text = "Explorer Internet Folder"
		'
		'cmdUpdate
		'
		Me.cmdUpdate.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
		Me.cmdUpdate.Image = CType(resources.GetObject("cmdUpdate.Image"), System.Drawing.Image)
		Me.cmdUpdate.ImageTransparentColor = System.Drawing.Color.Magenta
		Me.cmdUpdate.Name = "cmdUpdate"
		Me.cmdUpdate.Size = New System.Drawing.Size(65, 22)
		Me.cmdUpdate.Text = "Update"
		'
		'Form1
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(587, 439)
		Me.Controls.Add(Me.ListView1)
		Me.Controls.Add(Me.ToolStrip1)
		Me.Controls.Add(Me.StatusStrip1)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "Form1"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Form1"
		Me.StatusStrip1.ResumeLayout(False)
		Me.StatusStrip1.PerformLayout()
		Me.ToolStrip1.ResumeLayout(False)
		Me.ToolStrip1.PerformLayout()
		Me.ContextMenuStrip1.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
	Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents lblStatus As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
	Friend WithEvents cmdGetUsers As System.Windows.Forms.ToolStripButton
	Friend WithEvents ListView1 As System.Windows.Forms.ListView
	Friend WithEvents Name_c As System.Windows.Forms.ColumnHeader
	Friend WithEvents RootFolder_c As System.Windows.Forms.ColumnHeader
	Friend WithEvents sID As System.Windows.Forms.ColumnHeader
	Friend WithEvents Temp_Files_c As System.Windows.Forms.ColumnHeader
	Friend WithEvents Temp_Size_c As System.Windows.Forms.ColumnHeader
	Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents cmdScanTempFolder As System.Windows.Forms.ToolStripButton
	Friend WithEvents Internet_Files_c As System.Windows.Forms.ColumnHeader
	Friend WithEvents Internet_Size_c As System.Windows.Forms.ColumnHeader
	Friend WithEvents cmdScanInternetFiles As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents ToolStripStatusLabel3 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents lblFileCount As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents ToolStripStatusLabel4 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents ToolStripStatusLabel5 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents lblFileSize As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents ToolStripStatusLabel6 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents ToolStripStatusLabel7 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents lblTotalInternetFiles As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents ToolStripStatusLabel9 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents ToolStripStatusLabel10 As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents lblTotalInternetSize As System.Windows.Forms.ToolStripStatusLabel
	Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
	Friend WithEvents GetUsersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents ScanTempFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ScanInternetFilesFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ScanFoldersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents ClearTempFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ClearInternetFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ClearAllFoldersToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents cmdGetUsersAndScan As System.Windows.Forms.ToolStripButton
	Friend WithEvents ToolStripMenuItem3 As System.Windows.Forms.ToolStripSeparator
	Friend WithEvents ExploreTempFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents ExplorerInternetFolderToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents cmdUpdate As System.Windows.Forms.ToolStripButton
End Class
