' Stand-in for the update server that modUpdate.vb downloads the installer from over HTTPS, which
' can't be had here. It is a proxy for the program to reach through http_proxy, which Mono also
' takes for HTTPS: it accepts the CONNECT for the fixed update host, speaks TLS with
' the certificate in CERT.pfx (no password), and answers the GET with the file of the requested
' name from FOLDER, or 404 when there is none. The program checks that certificate as it checks any
' other, so it must be issued to the update host and trusted on this machine (README).
' Usage: UpdateServer.exe FOLDER CERT.pfx [PORT]   (PORT defaults to 8080)
Module UpdateServer
    Sub Main(ByVal sArgs() As String)
        '*************************************************************************************************************
        '* Procedure: Main																	Date: 12/15/26		*
        '* Purpose: This procedure will serve the files of a folder over HTTPS until the process is ended			*
        '*************************************************************************************************************
        Dim sFolder As String = sArgs(0)
        Dim certServer As New Security.Cryptography.X509Certificates.X509Certificate2(sArgs(1), "")
        Dim iPort As Integer = If(sArgs.Length > 2, CInt(sArgs(2)), 8080)
        Dim tlServer As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, iPort)
        tlServer.Start()
        Console.WriteLine("Serving " & sFolder & " on port " & iPort)
        Do
            Using tcClient As Net.Sockets.TcpClient = tlServer.AcceptTcpClient
                Try
                    Dim nsClient As Net.Sockets.NetworkStream = tcClient.GetStream
                    Dim sConnect As String = ReadHeader(nsClient)
                    Console.WriteLine(sConnect.Split(ControlChars.Cr)(0))
                    WriteText(nsClient, "HTTP/1.1 200 Connection established" & vbCrLf & vbCrLf)
                    Using ssClient As New Net.Security.SslStream(nsClient)
                        ssClient.AuthenticateAsServer(certServer)
                        Dim sRequest As String = ReadHeader(ssClient).Split(ControlChars.Cr)(0)
                        Console.WriteLine(sRequest)
                        Dim sFile As String = IO.Path.Combine(sFolder, IO.Path.GetFileName(sRequest.Split(" "c)(1)))
                        If IO.File.Exists(sFile) Then
                            Dim bytFile() As Byte = IO.File.ReadAllBytes(sFile)
                            WriteText(ssClient, "HTTP/1.1 200 OK" & vbCrLf & "Content-Length: " & bytFile.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                            ssClient.Write(bytFile, 0, bytFile.Length)
                        Else
                            WriteText(ssClient, "HTTP/1.1 404 Not Found" & vbCrLf & "Content-Length: 0" & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                        End If
                    End Using
                Catch ex As Exception
                    Console.WriteLine("Main: " & ex.Message)
                End Try
            End Using
        Loop
    End Sub

    Private Function ReadHeader(ByVal stmClient As IO.Stream) As String
        '*************************************************************************************************************
        '* Procedure: ReadHeader															Date: 12/15/26		*
        '* Purpose: This function will read a request up to the blank line that ends its header, and no further	*
        '*************************************************************************************************************
        Dim sbHeader As New Text.StringBuilder
        Do Until sbHeader.ToString.EndsWith(vbCrLf & vbCrLf)
            Dim iByte As Integer = stmClient.ReadByte
            If iByte < 0 Then Exit Do
            sbHeader.Append(ChrW(iByte))
        Loop
        Return sbHeader.ToString
    End Function

    Private Sub WriteText(ByVal stmClient As IO.Stream, ByVal sText As String)
        Dim bytText() As Byte = Text.Encoding.ASCII.GetBytes(sText)
        stmClient.Write(bytText, 0, bytText.Length)
    End Sub
End Module
