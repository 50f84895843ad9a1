' A stand-in for the museum's web server: it answers getTheseExhibits.php on a loopback port, so that the
' service, with http_proxy pointing here, gets the factures of a JSON data file (factures per museum id).
' Start: mono MuseumWebStandIn.exe factures.json [port]   (port 8089 when not given)
Module Program

    Sub Main(args As String())
        Dim factures As JObject = JObject.Parse(File.ReadAllText(args(0)))
        Dim port As Integer = If(args.Length > 1, CInt(args(1)), 8089)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("Museum web stand-in on 127.0.0.1:" & port)
        Do
            Using client As TcpClient = listener.AcceptTcpClient(), stream As NetworkStream = client.GetStream()
                Dim reader As New StreamReader(stream, Encoding.ASCII)
                Dim requestLine As String = reader.ReadLine()
                Do While reader.ReadLine() <> ""
                Loop
                Dim body As String = Answer(factures, requestLine)
                Console.WriteLine(requestLine & " -> " & If(body.Length > 40, body.Substring(0, 40) & "…", body))
                Dim bytes As Byte() = Encoding.UTF8.GetBytes(body)
                Dim header As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 200 OK" & vbCrLf & "Content-Type: text/plain; charset=utf-8" & vbCrLf &
                    "Content-Length: " & bytes.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf)
                stream.Write(header, 0, header.Length)
                stream.Write(bytes, 0, bytes.Length)
            End Using
        Loop
    End Sub

    ' The museum's factures above FirstFactureIDNumVal as a JSON array, "Next" when there are none,
    ' "Access denied" for a museum the data file does not have.
    Function Answer(factures As JObject, requestLine As String) As String
        Dim query As New Dictionary(Of String, String)
        Dim words As String() = If(requestLine, "").Split(" "c)
        Dim target As String = If(words.Length > 1, words(1), "")
        If target.Contains("?") Then
            For Each pair As String In target.Substring(target.IndexOf("?") + 1).Split("&"c)
                Dim parts As String() = pair.Split("="c)
                If parts.Length = 2 Then query(parts(0)) = Uri.UnescapeDataString(parts(1))
            Next
        End If
        Dim museum As String = Nothing, first As String = Nothing
        If Not target.Contains("/getTheseExhibits.php") OrElse Not query.TryGetValue("MuseumID", museum) OrElse factures(museum) Is Nothing Then
            Return "Access denied"
        End If
        query.TryGetValue("FirstFactureIDNumVal", first)
        Dim newer As New JArray
        For Each facture As JObject In factures(museum)
            If CLng(facture("FactureNumber")) > Val(first) Then newer.Add(facture)
        Next
        Return If(newer.Count = 0, "Next", newer.ToString(Newtonsoft.Json.Formatting.None))
    End Function
End Module
