' Stand-in for the server the program downloads its database from (www.software-host.example),
' used because that server can't be had: it builds TAROT*.mdb from the .sql files of a folder,
' packs each into the split zip the program fetches (.z01, .z02, .zip) and serves them over HTTP,
' reached by the program's WebClient as an HTTP proxy (http_proxy).

Imports System.Data.Common
Imports System.Data.OleDb
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Ionic.Zip

Public Module DownloadServer

    Public ReadOnly DataBaseNames As String() = {"TAROT", "TAROT.en-US", "TAROT.fr-FR", "TAROT.ja-JP"}

    Private Const DownloadPath As String = "/software/downloads/"
    Private ServedFolder As String

    Function Main(args As String()) As Integer
        If args.Length < 1 Then
            Console.Error.WriteLine("usage: DownloadServer.exe <dataFolder> [port, default 8089]")
            Return 2
        End If
        Dim dataFolder As String = args(0)
        Dim port As Integer = If(args.Length > 1, CInt(args(1)), 8089)

        Dim workFolder As String = Path.Combine(Path.GetTempPath(), "DownloadServer." & port)
        If Directory.Exists(workFolder) Then Directory.Delete(workFolder, True)
        ServedFolder = Path.Combine(workFolder, "downloads")
        Directory.CreateDirectory(ServedFolder)

        For Each name As String In DataBaseNames
            Dim sqlFile As String = Path.Combine(dataFolder, name & ".sql")
            If Not File.Exists(sqlFile) Then
                Console.Error.WriteLine("missing " & sqlFile & ", " & name & " not served")
                Continue For
            End If
            Dim mdbFile As String = Path.Combine(workFolder, name & ".mdb")
            BuildDatabase(sqlFile, mdbFile)
            BuildArchive(mdbFile, ServedFolder)
        Next

        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("listening on 127.0.0.1:" & port)
        Console.Out.Flush()
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            ThreadPool.QueueUserWorkItem(AddressOf Answer, client)
        Loop
    End Function

    ''' <summary>
    ''' Makes mdbFile anew from the Jet SQL of sqlFile (UTF-8, each statement ending with ; at the
    ''' end of a line, -- comment lines) through the OLE DB stand-in.
    ''' </summary>
    Public Function BuildDatabase(sqlFile As String, mdbFile As String) As String
        File.WriteAllBytes(mdbFile, New Byte() {})
        Using connection As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbFile & ";")
            connection.Open()
            ' SQLite's largest page, set before any table: every table takes at least one, so the
            ' archive is bigger than the two 64 KiB segments it must fill.
            Using pragma As New OleDbCommand("PRAGMA page_size = 65536", connection)
                pragma.ExecuteNonQuery()
            End Using

            Using transaction As DbTransaction = connection.BeginTransaction()
                Dim statement As New StringBuilder()
                Dim quotes As Integer = 0
                For Each line As String In File.ReadAllLines(sqlFile, Encoding.UTF8)
                    ' A line inside a string literal is text, never a comment or an end.
                    Dim inLiteral As Boolean = quotes Mod 2 = 1
                    If Not inLiteral AndAlso (line.TrimStart().StartsWith("--") OrElse line.Trim() = "") Then Continue For
                    statement.AppendLine(line)
                    quotes += line.Length - line.Replace("'", "").Length
                    If quotes Mod 2 = 0 AndAlso line.TrimEnd().EndsWith(";") Then
                        Execute(connection, transaction, statement.ToString())
                        statement.Clear()
                        quotes = 0
                    End If
                Next
                If statement.ToString().Trim() <> "" Then Execute(connection, transaction, statement.ToString())
                transaction.Commit()
            End Using
        End Using
        Return mdbFile
    End Function

    Private Sub Execute(connection As OleDbConnection, transaction As DbTransaction, sql As String)
        Using cmd As New OleDbCommand(sql, connection)
            cmd.Transaction = transaction
            Try
                cmd.ExecuteNonQuery()
            Catch ex As Exception
                Throw New InvalidOperationException(ex.Message & " in: " & sql, ex)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Packs mdbFile, stored, into exactly the three parts the program fetches: name.z01,
    ''' name.z02 and name.zip in outDir.
    ''' </summary>
    Public Sub BuildArchive(mdbFile As String, outDir As String)
        Dim name As String = Path.GetFileNameWithoutExtension(mdbFile)
        Dim zipFile As String = Path.Combine(outDir, name & ".zip")
        For Each old As String In Directory.GetFiles(outDir, name & ".z*")
            File.Delete(old)
        Next

        ' The size whole gives the segment size: a third of it and some room for the headers, and
        ' never below DotNetZip's smallest, 65,536 bytes.
        Dim wholeSize As Long
        Using zip As New ZipFile()
            zip.CompressionLevel = Ionic.Zlib.CompressionLevel.None
            zip.AddFile(mdbFile, "")
            Using whole As New MemoryStream()
                zip.Save(whole)
                wholeSize = whole.Length
            End Using
        End Using
        Dim segmentSize As Long = Math.Max(65536L, wholeSize \ 3 + 4096)

        Using zip As New ZipFile()
            zip.CompressionLevel = Ionic.Zlib.CompressionLevel.None
            zip.MaxOutputSegmentSize = CInt(segmentSize)
            zip.AddFile(mdbFile, "")
            zip.Save(zipFile)
            If zip.NumberOfSegmentsForMostRecentSave <> 3 Then
                Throw New InvalidOperationException(name & ": " & zip.NumberOfSegmentsForMostRecentSave & " parts instead of 3 (" & wholeSize & " bytes)")
            End If
        End Using
    End Sub

    ' One request: a file of /software/downloads/ (the request line may carry the absolute URI
    ' of a proxy request) with 200, anything else 404.
    Private Sub Answer(state As Object)
        Dim client As TcpClient = CType(state, TcpClient)
        Try
            Using client
                Dim stream As NetworkStream = client.GetStream()
                stream.ReadTimeout = 10000
                Dim reader As New StreamReader(stream, Encoding.ASCII)
                Dim requestLine As String = reader.ReadLine()
                If requestLine Is Nothing Then Return
                Dim header As String = reader.ReadLine()
                While Not String.IsNullOrEmpty(header)
                    header = reader.ReadLine()
                End While

                Dim parts As String() = requestLine.Split(" "c)
                Dim method As String = parts(0).ToUpperInvariant()
                Dim target As String = If(parts.Length > 1, parts(1), "")
                Dim urlPath As String = target
                If target.StartsWith("http://", StringComparison.OrdinalIgnoreCase) Then urlPath = New Uri(target).AbsolutePath

                Dim servedFile As String = Nothing
                If (method = "GET" OrElse method = "HEAD") AndAlso urlPath.StartsWith(DownloadPath) Then
                    Dim fileName As String = Uri.UnescapeDataString(urlPath.Substring(DownloadPath.Length))
                    If fileName <> "" AndAlso fileName.IndexOfAny(New Char() {"/"c, "\"c}) < 0 AndAlso fileName <> ".." AndAlso
                       File.Exists(Path.Combine(ServedFolder, fileName)) Then
                        servedFile = Path.Combine(ServedFolder, fileName)
                    End If
                End If

                Dim body As Byte()
                Dim status As String
                Dim contentType As String
                If servedFile Is Nothing Then
                    status = "404 Not Found"
                    contentType = "text/plain"
                    body = Encoding.ASCII.GetBytes("Not Found" & vbCrLf)
                Else
                    status = "200 OK"
                    contentType = "application/octet-stream"
                    body = File.ReadAllBytes(servedFile)
                End If
                Dim head As String = "HTTP/1.1 " & status & vbCrLf &
                                     "Content-Type: " & contentType & vbCrLf &
                                     "Content-Length: " & body.Length & vbCrLf &
                                     "Connection: close" & vbCrLf & vbCrLf
                Dim headBytes As Byte() = Encoding.ASCII.GetBytes(head)
                stream.Write(headBytes, 0, headBytes.Length)
                If method <> "HEAD" Then stream.Write(body, 0, body.Length)
                stream.Flush()
                Console.WriteLine(requestLine & " -> " & status)
            End Using
        Catch ex As Exception
            Console.Error.WriteLine("request failed: " & ex.Message)
        End Try
    End Sub

End Module
