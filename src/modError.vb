''' <summary>
''' Formats one error record with a timestamp, module, routine, line number and message, echoes it
''' to the debug output, and adds it to a shared text log. It returns True only when the write
''' finished. The other modules call it from their Catch blocks with their module name, routine and
''' exception message.
''' </summary>
Module modError
    ''' <summary>
    ''' The log sits beside the executable and is named after the assembly, so an assembly Tool in
    ''' C:\App logs to C:\App\Tool_ErrorLog.txt.
    ''' </summary>
    Public gsErrorLogFile As String = My.Application.Info.DirectoryPath & "\" _
        & My.Application.Info.AssemblyName & "_ErrorLog.txt"
    Public Function WriteToErrorLog(ByVal sModulemName As String _
                       , ByVal sRoutine As String _
                       , ByVal sText As String _
                       , Optional ByVal ERL As Long = 0) As Boolean
        Dim bReturn As Boolean = False
        Try
            Dim sMsg As String = ""
            sMsg &= "Date/Time: " & Format(Now(), "yyyy-MM-dd HH:mm:ss") & vbNewLine
            sMsg &= "Module Name: " & sModulemName & vbNewLine
            sMsg &= "Routine: " & sRoutine & vbNewLine
            sMsg &= "Line Number: " & ERL & vbNewLine
            sMsg &= "Message: " & sText & vbNewLine
            sMsg &= "----------------------------------------------" & vbNewLine & vbNewLine
            Debug.Print(sMsg)
            Dim fiErrorLog = New System.IO.FileInfo(gsErrorLogFile)
            Dim swFileWriter As System.IO.StreamWriter
            If fiErrorLog.Exists Then
                swFileWriter = System.IO.File.AppendText(gsErrorLogFile)
            Else
                swFileWriter = System.IO.File.CreateText(gsErrorLogFile)
            End If
            swFileWriter.Write(sMsg & vbNewLine)
            swFileWriter.Flush()
            swFileWriter.Close()
            swFileWriter = Nothing
            bReturn = True
        Catch ex As Exception
            ' Any failure while writing is swallowed, so logging never raises an error into the
            ' caller's own Catch.
            bReturn = False
        End Try
        Return bReturn
    End Function
End Module
