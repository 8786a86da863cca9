Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Diagnostics.Process

Module modWindows
    Private msModuleName As String = "modWindows"
    Public Function DoubleQuoteMyPath(ByVal sPath As Object) As String
        Try
            Dim sReturn As String = ""
            ' All existing double quotes are stripped, then quotes are added only when a space
            ' remains, so C:\My Files\a.bat becomes "C:\My Files\a.bat" and "C:\Tools\a.bat" loses
            ' its quotes; a Nothing input fails in ToString and yields an empty string.
            sReturn = sPath.ToString.Replace("""", "")
            If sReturn.Contains(" ") Then
                sReturn = """" & sReturn & """"
            End If
            Return sReturn
        Catch ex As Exception
            Debug.Print(ex.Message)
            Return ""
        End Try
    End Function
    Public Function RunAsBatchFile(ByVal sText As String, ByVal sPath As String,
                                   Optional ByVal WindowStyle As AppWinStyle = AppWinStyle.NormalFocus, Optional ByVal WaitForClosure As Boolean = True _
                                   , Optional ByVal TimeOutInSeconds As Long = 60) As Boolean
        Dim bReturn As Boolean = False
        Try
            If WriteTextToFile(sText, sPath) Then
                ' The timeout is passed in milliseconds, so the default 60 becomes 60000; the
                ' return value of Shell is ignored, so True means the file was written and
                ' launched, not that it finished.
                Shell(sPath, WindowStyle, WaitForClosure, TimeOutInSeconds * 1000)
                bReturn = True
            End If
        Catch ex As Exception
            modError.WriteToErrorLog(msModuleName, "RunAsBatchFile", ex.Message, Erl())
        End Try
        Return bReturn
    End Function
    Public Function WriteTextToFile(ByVal sText As String, ByVal sFile As String) As Boolean
        Dim bReturn As Boolean = False
        Try
            Dim fiRecord As New FileInfo(sFile)
            ' Deleting first makes the file hold only the new text, with no old content left in
            ' it.
            If fiRecord.Exists Then
                fiRecord.Delete()
            Else
            End If
            Dim swFileWriter As StreamWriter
            swFileWriter = File.CreateText(sFile)
            swFileWriter.Write(sText & vbNewLine)
            swFileWriter.Flush()
            swFileWriter.Close()
            swFileWriter = Nothing
            bReturn = True
        Catch ex As Exception
            Debug.Print(ex.Message)
            bReturn = False
        End Try
        Return bReturn
    End Function
    Public Sub SelectUnselectListViewItems(ByRef MyListView As ListView, _
                                                   ByVal DoSelect As Boolean)
        Dim i As Integer = 0
        With MyListView
            ' Sets every item to the same state, so an empty list does nothing; errors are not
            ' caught here.
            For i = 0 To .Items.Count - 1
                .Items(i).Selected = DoSelect
            Next i
        End With
    End Sub
    Public Sub SortMyListViewByColumn(ByVal MyListView As ListView, SortColumn As Integer _
                    , Optional ByVal ForceAscending As Boolean = False)
        Try
            ' Without ForceAscending each call flips the order: a list whose Sorting is None or
            ' Descending becomes Ascending, and an Ascending one becomes Descending.
            If ForceAscending Then
                MyListView.Sorting = SortOrder.Ascending
            Else
                If MyListView.Sorting = SortOrder.Ascending Then
                    MyListView.Sorting = SortOrder.Descending
                Else
                    MyListView.Sorting = SortOrder.Ascending
                End If
            End If
            ' The comparer receives the order just chosen, so the ListView's Sorting and the
            ' comparer agree; errors from an invalid column end in the Catch below.
            MyListView.ListViewItemSorter = New ListViewItemComparer(SortColumn, MyListView.Sorting)
            MyListView.Sort()
        Catch Err As Exception
            Debug.Print(Err.Message)
        End Try
    End Sub
    Public Class ListViewItemComparer
        Implements IComparer
        Private col As Integer
        Private order As SortOrder
        ''' <summary>
        ''' Defaults to the first column in ascending order.
        ''' </summary>
        Public Sub New()
            col = 0
            order = SortOrder.Ascending
        End Sub
        Public Sub New(ByVal column As Integer, ByVal order As SortOrder)
            col = column
            Me.order = order
        End Sub
        ''' <summary>
        ''' Compares the text of the chosen subitem as plain strings, so numbers sort by their
        ''' characters and "10" comes before "9"; descending simply negates the result.
        ''' </summary>
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim returnVal As Integer = -1
            returnVal = [String].Compare(DirectCast(x, ListViewItem).SubItems(col).Text, DirectCast(y, ListViewItem).SubItems(col).Text)

            If order = SortOrder.Descending Then returnVal *= -1
            Return returnVal
        End Function
    End Class
End Module
