''' <summary>
''' Finds the Windows version by writing a two-line batch file that runs the ver command, capturing
''' its output through RunMyProcessAndReturnText and cutting out the dotted number. The number is
''' returned as text and is also split into four parts, which MakeZeroIfNull turns into the ByRef
''' major, minor, build and revision values. Any failure is logged and leaves an empty string.
''' </summary>
Module modWindowsVersion
    Private msModuleName As String = "modWindowsVersion"
    Function GetWindowsVersion(Optional ByRef iMajor As Integer = 0, Optional ByRef iMinor As Integer = 0 _
                               , Optional ByRef iBuild As Integer = 0, Optional ByRef iRevision As Integer = 0) As String
        Dim sReturn As String = ""
        Try
            Dim sVersions As String = ""
            Dim sFile As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) _
                & "\GetMyVersion.bat"
            If WriteTextToFile("@echo off" & vbNewLine & "ver", sFile) Then
                RunMyProcessAndReturnText(sFile, "", sVersions)
                Dim iStartPos As Integer = InStr(sVersions, "on ") + 2
                Dim iLength As Integer = InStrRev(sVersions, "]") - iStartPos
                sReturn = sVersions.Substring(iStartPos, iLength - 1)
                Dim iFrom As Integer = 0
                Dim iTo As Integer = InStr(sReturn, ".")
                iMajor = MakeZeroIfNull(sReturn.Substring(0, iTo))
                iFrom = iTo
                iTo = InStr(iFrom + 1, sReturn, ".")
                iMinor = MakeZeroIfNull(sReturn.Substring(iFrom, iTo - iFrom - 1))
                iFrom = iTo
                iTo = InStr(iFrom + 1, sReturn, ".")
                iBuild = MakeZeroIfNull(sReturn.Substring(iFrom, iTo - iFrom - 1))
                iFrom = iTo
                iRevision = MakeZeroIfNull(sReturn.Substring(iFrom))
                System.IO.File.Delete(sFile)
            End If
        Catch ex As Exception
            modError.WriteToErrorLog(msModuleName, "GetWindowsVersion", ex.Message, Erl())
        End Try
        Return sReturn
    End Function
    Function MakeZeroIfNull(ByVal oValue As Object, Optional ByVal ValueIfNull As Object = "") As Double
        Dim dReturn As Double = 0
        Try
            If oValue Is Nothing Then
            Else
                ' Commas and spaces are removed first, so "1,234" converts to 1234; Nothing gives
                ' 0.
                oValue = oValue.ToString.Replace(",", "").Replace(" ", "")
                If IsNumeric(oValue) Then
                    dReturn = CDbl(oValue)
                Else
                    ' Non-numeric text yields ValueIfNull when one was given, and 0 otherwise.
                    If ValueIfNull <> "" Then dReturn = CDbl(ValueIfNull)
                End If
            End If
        Catch ex As Exception
            modError.WriteToErrorLog(msModuleName, "MakeZeroIfNull", ex.Message, Erl())
        End Try
        Return dReturn
    End Function
    Function RunMyProcessAndReturnText(ByVal sProcToRun As String, ByVal sArgument As String _
                                       , ByRef sTextReturned As String, Optional TimeOutInSeconds As Long = 5 _
                                       , Optional ByVal bUseShell As Boolean = False) As Boolean
        Dim bReturn As Boolean = False
        Try
            ' Seconds become milliseconds in place, so the default 5 waits up to 5000 ms.
            TimeOutInSeconds = TimeOutInSeconds * 1000
            Dim prxProcessToRun As Process
            Dim psiProcessToRun As New ProcessStartInfo
            psiProcessToRun.FileName = sProcToRun
            ' Redirected output needs UseShellExecute set to False; passing True makes
            ' Process.Start throw, which is logged and returns False.
            psiProcessToRun.UseShellExecute = bUseShell
            psiProcessToRun.Arguments = sArgument
            psiProcessToRun.RedirectStandardOutput = True
            psiProcessToRun.RedirectStandardError = False
            psiProcessToRun.WindowStyle = ProcessWindowStyle.Normal
            psiProcessToRun.CreateNoWindow = True

            prxProcessToRun = Process.Start(psiProcessToRun)
            ' Output is read to the end before waiting, so the wait only bounds the exit after the
            ' output closes, and True does not depend on whether the process finished.
            sTextReturned = prxProcessToRun.StandardOutput.ReadToEnd
            prxProcessToRun.WaitForExit(TimeOutInSeconds)
            prxProcessToRun.Dispose()
            prxProcessToRun = Nothing
            bReturn = True
        Catch ex As Exception
            WriteToErrorLog(msModuleName, "RunMyProcessAndReturnText" _
                            & vbNewLine & "FileName: " & sProcToRun _
                            & vbNewLine & "Arguments: " & sArgument _
                            , ex.Message, Erl())
            bReturn = False
        Finally
        End Try
        Return bReturn
    End Function
End Module
