' Stand-in for the MiteNex service (downloads.example and www.partner.example), which can't be had here.
' It listens on 127.0.0.1 only and answers as the HTTP proxy the program is pointed at (http_proxy), doing
' the service's work from the files under data/: users.txt (email and password), version.txt, archives/
' (the API's archives, a folder of hand-history files each), partner/ and partner.txt (the partner feed).
' Download counts are kept in memory. Usage: mono Server.exe [port] [folder that upd.zip holds]
Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Threading
Imports System.Web
Imports ICSharpCode.SharpZipLib.Zip

''' <summary>
''' Only a body announced by Content-Length is read. A chunked request body, which HTTP allows, is
''' not decoded here, so the form fields come out empty and the API answers as for an unknown user.
''' </summary>
Public Class Server
    Private ReadOnly data As String
    Private ReadOnly updateFolder As String
    Private ReadOnly listener As TcpListener
    Private ReadOnly downloads As New Dictionary(Of String, Integer)

    Public Sub New(port As Integer, data As String, updateFolder As String)
        Me.data = data
        Me.updateFolder = updateFolder
        listener = New TcpListener(IPAddress.Loopback, port)
    End Sub

    Public ReadOnly Property Port As Integer
        Get
            Return CType(listener.LocalEndpoint, IPEndPoint).Port
        End Get
    End Property

    Public Sub Start()
        listener.Start()
        Dim accepting As New Thread(Sub()
                                        Do
                                            Dim client As TcpClient = listener.AcceptTcpClient()
                                            ThreadPool.QueueUserWorkItem(Sub() Serve(client))
                                        Loop
                                    End Sub)
        accepting.IsBackground = True
        accepting.Start()
    End Sub

    ' Answers one request and closes the connection, which ends the answer
    Private Sub Serve(client As TcpClient)
        Using client
            Dim stream As NetworkStream = client.GetStream()
            Dim head As New StringBuilder
            Do Until head.ToString.EndsWith(vbCrLf & vbCrLf)
                Dim b As Integer = stream.ReadByte()
                If b < 0 Then Return
                head.Append(ChrW(b))
            Loop
            Dim lines As String() = head.ToString.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim length As Integer = 0
            For Each line As String In lines
                If line.StartsWith("Content-Length:", StringComparison.OrdinalIgnoreCase) Then length = CInt(line.Substring(15))
                If line.StartsWith("Expect: 100-continue", StringComparison.OrdinalIgnoreCase) Then Send(stream, "HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
            Next
            Dim body(length - 1) As Byte
            Dim got As Integer = 0
            While got < length
                Dim n As Integer = stream.Read(body, got, length - got)
                If n = 0 Then Exit While
                got += n
            End While
            Dim answer As Byte() = Nothing
            Try
                ' The request line's target must be an absolute URL, as a proxy receives it. A
                ' bare path, which a plain web server accepts, makes New Uri throw, and the answer
                ' is then 404.
                answer = Route(New Uri(lines(0).Split(" "c)(1)), Encoding.ASCII.GetString(body))
            Catch ex As Exception
                Console.Error.WriteLine(ex)
            End Try
            Send(stream, "HTTP/1.1 " & If(answer Is Nothing, "404 Not Found", "200 OK") & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
            If answer IsNot Nothing Then stream.Write(answer, 0, answer.Length)
        End Using
    End Sub

    Private Shared Sub Send(stream As Stream, head As String)
        Dim bytes As Byte() = Encoding.ASCII.GetBytes(head)
        stream.Write(bytes, 0, bytes.Length)
    End Sub

    Private Function Route(url As Uri, body As String) As Byte()
        Dim query = HttpUtility.ParseQueryString(url.Query)
        Select Case url.Host & url.AbsolutePath
            Case "downloads.example/client/v"
                Return Text(File.ReadAllText(Path.Combine(data, "version.txt")).Trim())
            Case "downloads.example/client/upd.zip"
                Return Zip(updateFolder, "-upd\.zip$;-MiteNex\.old$")
            Case "downloads.example/api/downloader/"
                Dim form = HttpUtility.ParseQueryString(body)
                Return Text(Archives(form("email"), form("password")))
            Case "downloads.example/dl.php"
                Dim folder As String = ArchiveFolder(Path.GetFileNameWithoutExtension(query("f")))
                If folder Is Nothing Then Return Nothing
                SyncLock downloads
                    downloads(Key(query("id"), query("f"))) = Count(query("id"), query("f")) + 1
                End SyncLock
                Return Zip(folder)
            Case "www.partner.example/today2.php"
                Dim feed As New StringBuilder
                For Each record As String In File.ReadAllLines(Path.Combine(data, "partner.txt"))
                    If record.Trim() <> "" AndAlso Count(query("id"), record.Split(";"c)(4)) = 0 Then feed.Append(record.Trim() & ";")
                Next
                Return Text(feed.ToString)
        End Select
        Return Nothing
    End Function

    ' The API's answer for a user: an error, "empty", or its archives, 11 fields each, as a form query
    Private Function Archives(email As String, password As String) As String
        Dim user As String() = Nothing
        For Each line As String In File.ReadAllLines(Path.Combine(data, "users.txt"))
            Dim pair As String() = line.Split({" "c}, StringSplitOptions.RemoveEmptyEntries)
            If pair.Length = 2 AndAlso String.Equals(pair(0), email, StringComparison.OrdinalIgnoreCase) Then user = pair
        Next
        If user Is Nothing Then Return "Error: User not found"
        If password <> HexMd5(HexMd5(user(1)) & "SALT_PLACEHOLDER") Then Return "Error: Password incorrect"
        Dim folders As String() = Directory.GetDirectories(Path.Combine(data, "archives"))
        If folders.Length = 0 Then Return "empty"
        Array.Sort(folders)
        Dim keys As String() = {"id", "game_id", "room_id", "limit_id", "tables", "name", "filesize", "hands_num", "hands_day", "url", "downloads"}
        Dim fields As New List(Of String)
        For i As Integer = 0 To folders.Length - 1
            Dim name As String = Path.GetFileName(folders(i))
            Dim part As String() = name.Split("_"c)
            Dim day As DateTime = DateTime.ParseExact(part(4), "yyyyMMdd", CultureInfo.InvariantCulture)
            Dim values As String() = {(i + 1).ToString, part(1), part(0), part(3).Replace("-", "/"), part(2), name,
                (Zip(folders(i)).Length / 1048576.0).ToString("0.00", CultureInfo.InvariantCulture), Hands(folders(i)).ToString,
                CLng((day - New DateTime(1970, 1, 1)).TotalSeconds).ToString,
                "http://downloads.example/dl.php?f=" & name & ".zip&id=" & email, Count(email, name & ".zip").ToString}
            For k As Integer = 0 To keys.Length - 1
                fields.Add("files%5B" & i & "%5D%5B" & keys(k) & "%5D=" & Uri.EscapeDataString(values(k)))
            Next
        Next
        Return String.Join("&", fields)
    End Function

    ' Hands in an archive: the blocks of text between blank lines in its files
    Private Shared Function Hands(folder As String) As Integer
        Dim total As Integer = 0
        For Each name As String In Directory.GetFiles(folder, "*", SearchOption.AllDirectories)
            For Each block As String In Regex.Split(File.ReadAllText(name), "\r?\n\s*\r?\n")
                If block.Trim() <> "" Then total += 1
            Next
        Next
        Return total
    End Function

    Private Function ArchiveFolder(name As String) As String
        For Each place As String In {"archives", "partner"}
            Dim folder As String = Path.Combine(data, place, name)
            If name <> "" AndAlso Directory.Exists(folder) Then Return folder
        Next
        Return Nothing
    End Function

    Private Function Count(email As String, file As String) As Integer
        SyncLock downloads
            Dim n As Integer = 0
            downloads.TryGetValue(Key(email, file), n)
            Return n
        End SyncLock
    End Function

    Private Shared Function Key(email As String, file As String) As String
        Return (email & "|" & file).ToLowerInvariant()
    End Function

    Private Shared Function HexMd5(s As String) As String
        Dim sb As New StringBuilder
        For Each b As Byte In MD5.Create().ComputeHash(Encoding.UTF8.GetBytes(s))
            sb.Append(b.ToString("x2"))
        Next
        Return sb.ToString
    End Function

    ' upd.zip holds the program's files, not what the client itself writes in that folder
    Private Shared Function Zip(folder As String, Optional leaveOut As String = Nothing) As Byte()
        Dim memory As New MemoryStream, all As String = Nothing
        Call New FastZip().CreateZip(memory, folder, True, leaveOut, all)
        Return memory.ToArray()
    End Function

    Private Shared Function Text(s As String) As Byte()
        Return Encoding.UTF8.GetBytes(s)
    End Function

    Shared Sub Main(args As String())
        Dim here As String = AppDomain.CurrentDomain.BaseDirectory
        Dim port As Integer = If(args.Length > 0, CInt(args(0)), 8080)
        Dim upd As String = If(args.Length > 1, args(1), Path.Combine(here, "..", "..", "..", "..", "..", "src", "bin", "Debug", "net48"))
        Dim server As New Server(port, Path.GetFullPath(Path.Combine(here, "..", "..", "..", "data")), Path.GetFullPath(upd))
        server.Start()
        Console.WriteLine("MiteNex service stand-in on 127.0.0.1:" & server.Port)
        Thread.Sleep(Timeout.Infinite)
    End Sub
End Class
