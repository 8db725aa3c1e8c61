' STAND-IN: this program stands in for the maker's web site and for an HTTP proxy in front of it,
' neither of which can be reached here. It serves the files under a folder on 127.0.0.1, for plain
' requests ("GET /data/x.txt") and for proxy requests ("GET http://any.host/data/x.txt") alike:
' the file is looked up by the URL's path, whatever the host.
'
'   mono SiteServer.exe <folder> <port> [user:password]
'
' Given user:password, every request must carry them as "Proxy-Authorization: Basic ...", else it
' gets 407 with a Basic challenge. A folder answers with the names of its entries, one a line; a
' missing file, or a path that leaves the folder, gets 404. One line on stdout for each request:
' method, URL, status.
Module SiteServer

    Private SRV_Root As String
    Private SRV_Credentials As String = ""

    Sub Main(ByVal args() As String)
        SRV_Root = Path.GetFullPath(args(0)).TrimEnd(Path.DirectorySeparatorChar)
        If (args.Length > 2) Then
            SRV_Credentials = "Basic " & Convert.ToBase64String(Encoding.UTF8.GetBytes(args(2)))
        End If
        Dim SRV_Listener As New TcpListener(IPAddress.Loopback, CInt(args(1)))
        SRV_Listener.Start()
        Console.WriteLine("listening on 127.0.0.1:" & args(1) & ", serving " & SRV_Root)
        Do
            Dim SRV_Client As TcpClient = SRV_Listener.AcceptTcpClient()
            Call New Threading.Thread(Sub() Serve(SRV_Client)).Start()
        Loop
    End Sub

    Private Sub Serve(ByVal my_Client As TcpClient)
        Try
            Using my_Client
                Dim NET_Stream As NetworkStream = my_Client.GetStream()
                Dim NET_Reader As New StreamReader(NET_Stream, Encoding.ASCII)
                Dim REQ_Line() As String = NET_Reader.ReadLine().Split(" "c)
                Dim REQ_Auth As String = ""
                Dim Header As String = NET_Reader.ReadLine()
                Do While (Header IsNot Nothing) AndAlso (Header <> "")
                    If (Header.StartsWith("Proxy-Authorization:", StringComparison.OrdinalIgnoreCase)) Then
                        REQ_Auth = Header.Substring(Header.IndexOf(":") + 1).Trim()
                    End If
                    Header = NET_Reader.ReadLine()
                Loop

                Dim RES_Status As String = "200 OK"
                Dim RES_Extra As String = ""
                Dim RES_Body As Byte() = {}
                If (SRV_Credentials <> "") And (REQ_Auth <> SRV_Credentials) Then
                    RES_Status = "407 Proxy Authentication Required"
                    RES_Extra = "Proxy-Authenticate: Basic realm=""SiteServer""" & vbCrLf
                Else
                    Dim REQ_Path As String = REQ_Line(1)
                    If (REQ_Path.StartsWith("http://", StringComparison.OrdinalIgnoreCase)) Then
                        REQ_Path = New Uri(REQ_Path).AbsolutePath
                    End If
                    REQ_Path = Uri.UnescapeDataString(REQ_Path.Split("?"c)(0)).TrimStart("/"c)
                    Dim FILE_Full As String = Path.GetFullPath(Path.Combine(SRV_Root, REQ_Path)).TrimEnd(Path.DirectorySeparatorChar)
                    If (FILE_Full <> SRV_Root) And (FILE_Full.StartsWith(SRV_Root & Path.DirectorySeparatorChar) = False) Then
                        RES_Status = "404 Not Found"
                    ElseIf (Directory.Exists(FILE_Full)) Then
                        Dim Names As New List(Of String)
                        For Each Entry As String In Directory.GetFileSystemEntries(FILE_Full)
                            Names.Add(Path.GetFileName(Entry))
                        Next
                        Names.Sort(StringComparer.Ordinal)
                        RES_Body = Encoding.UTF8.GetBytes(String.Join(vbLf, Names) & vbLf)
                    ElseIf (File.Exists(FILE_Full)) Then
                        RES_Body = File.ReadAllBytes(FILE_Full)
                    Else
                        RES_Status = "404 Not Found"
                    End If
                End If

                Dim RES_Head As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 " & RES_Status & vbCrLf & RES_Extra & _
                                                                 "Content-Type: application/octet-stream" & vbCrLf & _
                                                                 "Content-Length: " & RES_Body.Length & vbCrLf & _
                                                                 "Connection: close" & vbCrLf & _
                                                                 "Proxy-Connection: close" & vbCrLf & vbCrLf)
                NET_Stream.Write(RES_Head, 0, RES_Head.Length)
                NET_Stream.Write(RES_Body, 0, RES_Body.Length)
                Console.WriteLine(REQ_Line(0) & " " & REQ_Line(1) & " " & RES_Status.Split(" "c)(0))
            End Using
        Catch ex As Exception
            Console.WriteLine("ERROR " & ex.Message)
        End Try
    End Sub

End Module
