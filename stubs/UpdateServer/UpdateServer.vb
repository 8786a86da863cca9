' Stand-in for the update server that modUpdate.vb downloads the installer from, which can't be had
' here. It answers each GET with the file of the requested name from the folder named on its command
' line, and 404 when there is none. The program reaches it with no code change through a proxy
' setting: http_proxy=http://127.0.0.1:PORT sends the fixed update URL here.
' Usage: UpdateServer.exe FOLDER [PORT]   (PORT defaults to 8080)
Module UpdateServer
    Sub Main(ByVal sArgs() As String)
        '*************************************************************************************************************
        '* Procedure: Main																	Date: 12/15/26		*
        '* Purpose: This procedure will serve the files of a folder over HTTP until the process is ended			*
        '*************************************************************************************************************
        Dim sFolder As String = sArgs(0)
        Dim sPort As String = If(sArgs.Length > 1, sArgs(1), "8080")
        Dim hlServer As New Net.HttpListener
        hlServer.Prefixes.Add("http://*:" & sPort & "/")
        hlServer.Start()
        Console.WriteLine("Serving " & sFolder & " on port " & sPort)
        Do
            Dim hlcRequest As Net.HttpListenerContext = hlServer.GetContext
            Try
                Dim sFile As String = IO.Path.Combine(sFolder, IO.Path.GetFileName(hlcRequest.Request.Url.AbsolutePath))
                Console.WriteLine(hlcRequest.Request.HttpMethod & " " & hlcRequest.Request.Url.ToString)
                If IO.File.Exists(sFile) Then
                    Dim bytFile() As Byte = IO.File.ReadAllBytes(sFile)
                    hlcRequest.Response.ContentLength64 = bytFile.Length
                    hlcRequest.Response.OutputStream.Write(bytFile, 0, bytFile.Length)
                Else
                    hlcRequest.Response.StatusCode = 404
                End If
            Catch ex As Exception
                Console.WriteLine("Main: " & ex.Message)
            Finally
                hlcRequest.Response.Close()
            End Try
        Loop
    End Sub
End Module
