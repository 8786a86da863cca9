Public Class FolderSize_class
    Private msModuleName As String = "FolderSize_class"
    Private msPath As String = ""
    Public TotalFileSize As Long = 0
    Public NumberOfFiles As Long = 0
    Public Sub New(ByVal sPath As String)
        msPath = sPath
    End Sub
    Public Sub ScanForAllFiles()
        '*************************************************************************************************************
        '* Procedure: ScanForAllFiles													Date: 12/15/26		*
        '* Purpose: This procedure will count every file in the folder and its subfolders and add up their sizes	*
        '*************************************************************************************************************
        Try
            For Each fiFile As IO.FileInfo In New IO.DirectoryInfo(msPath).EnumerateFiles("*", IO.SearchOption.AllDirectories)
                TotalFileSize += fiFile.Length
                NumberOfFiles += 1
            Next
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "ScanForAllFiles", ex.Message, Erl)
        End Try
    End Sub
End Class
