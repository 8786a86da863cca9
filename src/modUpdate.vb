Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports System.IO
Imports System.Net
Imports System.Drawing
Imports System.Diagnostics

Module modUpdate
    Private msModuleName As String = "modUpdate"
    Private msUrlOfUpdateFile As String = "https://updates.example/zips/Tools/ClearAllTempsFiles/ClearAllTempFiles.Install.exe"
    Private msTargetForDownloadUpdateFile As String = "c:\zaldatia\temp\" & My.Application.Info.AssemblyName.Replace(" ", "_") & ".Update.exe"
    'Routine which will allow the  application to wait some time without freezing
    Sub Wait(ByVal WaitInSeconds As Integer)
        Try
            Dim MyWatch As New Stopwatch
            MyWatch.Start()
            ' Spins until the elapsed time reaches the request, pumping window messages on each
            ' pass so the form keeps repainting; zero or a negative value returns at once.
            While MyWatch.ElapsedMilliseconds < WaitInSeconds * 1000
                Application.DoEvents()
            End While
            MyWatch.Stop()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' MyLabel is late bound, so any object with Text, BackColor and Invalidate works; a member it
    ''' lacks raises an error, which is logged, and the result is False.
    ''' </summary>
    Private Function SetStatus(ByRef MyLabel As Object, ByVal sText As String _
        , Optional cBackColor As Color = Nothing) As Boolean
        Dim bReturn As Boolean = False
        Try
            MyLabel.Text = sText
            ' An omitted colour arrives as the empty Color, which falls back to the ordinary
            ' button face.
            If cBackColor = Nothing Then
                MyLabel.BackColor = SystemColors.ButtonFace
            Else
                MyLabel.BackColor = cBackColor
            End If
            MyLabel.Invalidate()
            bReturn = True
        Catch ex As Exception
            modError.WriteToErrorLog(msModuleName, "SetStatus", ex.Message, Erl())
        End Try
        Return bReturn
    End Function
    Sub UpdateThisApplication(ByRef MyLabel As Object)
        Try
            Dim NewClient As New WebClient
            SetStatus(MyLabel, "Downloading...", Color.Yellow)
            ' Removing the previous download first means the existence check below can only find
            ' the file just fetched.
            DeleteUpdateFile()
            NewClient.DownloadFile(msUrlOfUpdateFile, msTargetForDownloadUpdateFile)
            NewClient.Dispose()
            NewClient = Nothing
            Wait(1)
            Dim fiUpdateFile As New FileInfo(msTargetForDownloadUpdateFile)
            If fiUpdateFile.Exists Then
                SetStatus(MyLabel, "Download complete, executing ...", Color.Yellow)
                ' The downloaded installer starts as a separate process, and this routine does not
                ' wait for it.
                System.Diagnostics.Process.Start(fiUpdateFile.FullName)
                Exit Sub
            End If
        Catch ex As Exception
            ' Errors are logged under the name cmdUpdate_Click; whether the download worked or
            ' not, the End in the Finally block then stops the whole application.
            modError.WriteToErrorLog(msModuleName, "cmdUpdate_Click", ex.Message, Erl())
        Finally
            End
        End Try
    End Sub
    Private Sub DeleteUpdateFile(Optional ByVal sFile As String = "")
        Try
            Dim fiUpdate As New FileInfo(msTargetForDownloadUpdateFile)
            ' An empty argument keeps the default download target, and any other path is deleted
            ' instead; delete errors are ignored.
            If sFile <> "" Then fiUpdate = New FileInfo(sFile)
            If fiUpdate.Exists Then
                fiUpdate.Delete()
                Wait(1)
            End If
        Catch ex As Exception

        End Try
    End Sub
End Module
