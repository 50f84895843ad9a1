' Stand-in for Microsoft SQL Server: TDS packet framing, reply tokens and RPC parameter decoding
' (the subset Mono's System.Data.SqlClient uses; see shared/design/tds.md).

''' <summary>One client message, reassembled from its packets.</summary>
Public Class TdsMessage
    Public Type As Byte
    Public Status As Byte
    Public Data As Byte()
End Class

''' <summary>A result column: Kind is i (INTN), b (BITN), f (FLTN), x (BIGVARBINARY), d (DATETIMN) or s (NVARCHAR).</summary>
Public Class ResultColumn
    Public Name As String
    Public Kind As Char
    Public Size As Integer
    Public Plp As Boolean
End Class

''' <summary>A result set ready to be sent.</summary>
Public Class ResultSet
    Public Columns As New List(Of ResultColumn)
    Public Rows As New List(Of Object())
End Class

''' <summary>An RPC parameter as sent by the client; Value is Nothing for NULL.</summary>
Public Class RpcParam
    Public Name As String
    Public Status As Byte
    Public Value As Object
End Class

Public Module Tds
    Public ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34}
    Public Const PacketSize As Integer = 4096
    Public ReadOnly Ansi As Encoding = GetAnsi()

    Private Function GetAnsi() As Encoding
        Try
            Return Encoding.GetEncoding(1252)
        Catch ex As Exception
            Return Encoding.GetEncoding(28591)
        End Try
    End Function

    ''' <summary>Reads packets until one has the end-of-message bit; Nothing when the client has gone.</summary>
    Public Function ReadMessage(s As Stream) As TdsMessage
        Dim ms As New MemoryStream()
        Dim hdr(7) As Byte
        Dim msg As New TdsMessage
        Do
            If Not ReadFull(s, hdr, 8) Then Return Nothing
            Dim len As Integer = hdr(2) * 256 + hdr(3)
            If len < 8 Then Return Nothing
            Dim body(len - 9) As Byte
            If len > 8 AndAlso Not ReadFull(s, body, len - 8) Then Return Nothing
            If ms.Length = 0 Then msg.Type = hdr(0)
            msg.Status = msg.Status Or hdr(1)
            ms.Write(body, 0, len - 8)
            If (hdr(1) And 1) <> 0 Then Exit Do
        Loop
        msg.Data = ms.ToArray()
        Return msg
    End Function

    Private Function ReadFull(s As Stream, buf As Byte(), count As Integer) As Boolean
        Dim got = 0
        While got < count
            Dim n = s.Read(buf, got, count - got)
            If n <= 0 Then Return False
            got += n
        End While
        Return True
    End Function

    ''' <summary>Reads one RPC parameter: B_VARCHAR name, status, TYPE_INFO, value.</summary>
    Public Function ReadParam(r As BinaryReader) As RpcParam
        Dim p As New RpcParam
        p.Name = Encoding.Unicode.GetString(r.ReadBytes(r.ReadByte() * 2))
        p.Status = r.ReadByte()
        Dim t = r.ReadByte()
        Select Case t
            Case &H30 : p.Value = CLng(r.ReadByte())
            Case &H32 : p.Value = r.ReadByte() <> 0
            Case &H34 : p.Value = CLng(r.ReadInt16())
            Case &H38 : p.Value = CLng(r.ReadInt32())
            Case &H7F : p.Value = r.ReadInt64()
            Case &H3E : p.Value = r.ReadDouble()
            Case &H3B : p.Value = CDbl(r.ReadSingle())
            Case &H3D : p.Value = ReadDateTime(r, 8)
            Case &H1F : p.Value = Nothing
            Case &H26, &H68, &H6D, &H6F, &H24
                r.ReadByte()
                Dim n = r.ReadByte()
                If n = 0 Then Return p
                Select Case t
                    Case &H26 : p.Value = If(n = 1, CLng(r.ReadByte()), If(n = 2, CLng(r.ReadInt16()), If(n = 4, CLng(r.ReadInt32()), r.ReadInt64())))
                    Case &H68 : p.Value = r.ReadByte() <> 0
                    Case &H6D : p.Value = If(n = 4, CDbl(r.ReadSingle()), r.ReadDouble())
                    Case &H6F : p.Value = ReadDateTime(r, n)
                    Case Else : p.Value = New Guid(r.ReadBytes(16)).ToString()
                End Select
            Case &H6A, &H6C
                r.ReadByte()
                r.ReadByte()
                Dim scale = r.ReadByte()
                Dim n = r.ReadByte()
                If n = 0 Then Return p
                Dim sign = r.ReadByte()
                Dim mag = r.ReadBytes(n - 1)
                Dim v As Decimal = 0
                For i = mag.Length - 1 To 0 Step -1
                    v = v * 256D + mag(i)
                Next
                ' The decimal is returned as a Double, so digits beyond Double precision are lost.
                ' SQL Server keeps the exact decimal value.
                p.Value = CDbl(If(sign = 1, v, -v) / CDec(Math.Pow(10, scale)))
            Case &HA7, &HAF, &HE7, &HEF, &HA5, &HAD
                Dim max = r.ReadUInt16()
                If t <> &HA5 AndAlso t <> &HAD Then r.ReadBytes(5)
                Dim raw As Byte()
                If max = &HFFFF Then
                    raw = ReadPlp(r)
                Else
                    Dim n = r.ReadUInt16()
                    raw = If(n = &HFFFF, Nothing, r.ReadBytes(n))
                End If
                If raw Is Nothing Then Return p
                If t = &HA5 OrElse t = &HAD Then
                    p.Value = raw
                ElseIf t = &HE7 OrElse t = &HEF Then
                    p.Value = Encoding.Unicode.GetString(raw)
                Else
                    p.Value = Ansi.GetString(raw)
                End If
            Case Else
                ' Any type code not listed, such as NTEXT, DATE or DATETIME2, ends in this error
                ' in this stub. SQL Server accepts those parameter types.
                Throw New SqlError(8009, "The incoming tabular data stream (TDS) remote procedure call (RPC) protocol stream is incorrect. Parameter """ & p.Name & """: data type 0x" & t.ToString("X2") & " is unknown.")
        End Select
        Return p
    End Function

    Private Function ReadPlp(r As BinaryReader) As Byte()
        If r.ReadUInt64() = UInt64.MaxValue Then Return Nothing
        Dim ms As New MemoryStream()
        Do
            Dim n = r.ReadInt32()
            If n = 0 Then Exit Do
            ms.Write(r.ReadBytes(n), 0, n)
        Loop
        Return ms.ToArray()
    End Function

    Private Function ReadDateTime(r As BinaryReader, n As Integer) As DateTime
        If n = 4 Then
            Dim days = r.ReadUInt16()
            Return New DateTime(1900, 1, 1).AddDays(days).AddMinutes(r.ReadUInt16())
        End If
        Dim d = r.ReadInt32()
        Return New DateTime(1900, 1, 1).AddDays(d).AddMilliseconds(Math.Round(r.ReadUInt32() * 10 / 3.0))
    End Function
End Module

''' <summary>Collects reply tokens and sends them as TDS packets (type 4) of at most 4096 bytes.</summary>
Public Class TdsWriter
    Private ReadOnly buf As New MemoryStream()
    Private ReadOnly w As BinaryWriter

    Public Sub New()
        w = New BinaryWriter(buf)
    End Sub

    Public Sub Raw(b As Byte())
        w.Write(b)
    End Sub

    Public Sub U8(v As Integer)
        w.Write(CByte(v))
    End Sub

    Public Sub U16(v As Integer)
        w.Write(CUShort(v))
    End Sub

    Public Sub BVarChar(s As String)
        w.Write(CByte(s.Length))
        w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    ''' <summary>DONE, DONEPROC or DONEINPROC; curCmd is C1 for SELECT, C3/C4/C5 for INSERT/DELETE/UPDATE.</summary>
    Public Sub Done(token As Byte, status As Integer, count As Long, Optional curCmd As Integer = &HC1)
        U8(token)
        U16(status)
        U16(curCmd)
        w.Write(count)
    End Sub

    Public Sub ReturnStatus(v As Integer)
        U8(&H79)
        w.Write(v)
    End Sub

    Public Sub ErrorToken(e As SqlError)
        Dim server = Environment.MachineName
        U8(&HAA)
        U16(4 + 1 + 1 + 2 + e.Message.Length * 2 + 1 + server.Length * 2 + 1 + e.Proc.Length * 2 + 4)
        w.Write(e.Number)
        U8(1)
        U8(e.Severity)
        U16(e.Message.Length)
        w.Write(Encoding.Unicode.GetBytes(e.Message))
        BVarChar(server)
        BVarChar(e.Proc)
        ' The line number is always 1 here, and so is the state byte written above. SQL Server
        ' sends the actual state and the line of the batch where the error arose.
        w.Write(1)
    End Sub

    Public Sub EnvChange(type As Integer, newValue As String, oldValue As String)
        U8(&HE3)
        U16(3 + newValue.Length * 2 + oldValue.Length * 2)
        U8(type)
        BVarChar(newValue)
        BVarChar(oldValue)
    End Sub

    ''' <summary>The login reply: LOGINACK, packet size, collation, database, DONE.</summary>
    Public Sub LoginReply(database As String)
        Const prog As String = "Stand-in"
        U8(&HAD)
        U16(1 + 4 + 1 + prog.Length * 2 + 4)
        U8(1)
        Raw(New Byte() {&H74, 0, 0, 4})
        BVarChar(prog)
        Raw(New Byte() {15, 0, 0, 0})
        EnvChange(4, PacketSize.ToString(), PacketSize.ToString())
        Raw(New Byte() {&HE3, 8, 0, 7, 5})
        Raw(Collation)
        U8(0)
        EnvChange(1, database, "master")
        Done(&HFD, 0, 0)
    End Sub

    Public Sub ResultSet(rs As ResultSet)
        U8(&H81)
        U16(rs.Columns.Count)
        For Each c In rs.Columns
            w.Write(0)
            ' Every column is sent with user type 0 and only the nullable flag, whatever its data.
            ' SQL Server sets these flags per column from its metadata.
            U16(1)
            Select Case c.Kind
                Case "i"c : U8(&H26) : U8(c.Size)
                Case "b"c : U8(&H68) : U8(1)
                Case "f"c : U8(&H6D) : U8(8)
                Case "d"c : U8(&H6F) : U8(8)
                Case "x"c : U8(&HA5) : U16(If(c.Plp, &HFFFF, 8000))
                Case Else : U8(&HE7) : U16(If(c.Plp, &HFFFF, 8000)) : Raw(Collation)
            End Select
            BVarChar(c.Name)
        Next
        For Each row In rs.Rows
            U8(&HD1)
            For i = 0 To rs.Columns.Count - 1
                Value(rs.Columns(i), row(i))
            Next
        Next
    End Sub

    Private Sub Value(c As ResultColumn, v As Object)
        If c.Kind = "s"c OrElse c.Kind = "x"c Then
            Dim b As Byte() = Nothing
            If v IsNot Nothing Then b = If(c.Kind = "x"c, DirectCast(v, Byte()), Encoding.Unicode.GetBytes(CStr(v)))
            If c.Plp Then
                If b Is Nothing Then
                    w.Write(UInt64.MaxValue)
                Else
                    w.Write(CLng(b.Length))
                    If b.Length > 0 Then w.Write(b.Length) : w.Write(b)
                    w.Write(0)
                End If
            ElseIf b Is Nothing Then
                U16(&HFFFF)
            Else
                U16(b.Length)
                w.Write(b)
            End If
            Return
        End If
        If v Is Nothing Then
            U8(0)
            Return
        End If
        Select Case c.Kind
            Case "i"c
                U8(c.Size)
                Dim n = CLng(v)
                Select Case c.Size
                    Case 1 : U8(CInt(n))
                    Case 2 : w.Write(CShort(n))
                    Case 4 : w.Write(CInt(n))
                    Case Else : w.Write(n)
                End Select
            Case "b"c : U8(1) : U8(If(CBool(v), 1, 0))
            Case "f"c : U8(8) : w.Write(CDbl(v))
            Case "d"c
                Dim d = CDate(v)
                U8(8)
                w.Write(CInt((d.Date - New DateTime(1900, 1, 1)).TotalDays))
                w.Write(CUInt(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3)))
        End Select
    End Sub

    ''' <summary>Sends everything collected so far, split into packets, and empties the buffer.</summary>
    Public Sub Send(s As Stream)
        w.Flush()
        Dim data = buf.ToArray()
        buf.SetLength(0)
        Dim pos = 0, id = 1
        Do
            Dim n = Math.Min(PacketSize - 8, data.Length - pos)
            Dim last = pos + n >= data.Length
            Dim pkt(n + 7) As Byte
            pkt(0) = 4
            pkt(1) = If(last, CByte(1), CByte(0))
            pkt(2) = CByte((n + 8) >> 8)
            pkt(3) = CByte((n + 8) And &HFF)
            ' The SPID bytes of the header are left at zero in this stub. SQL Server puts the
            ' session's SPID in every reply packet.
            pkt(6) = CByte(id And &HFF)
            Array.Copy(data, pos, pkt, 8, n)
            s.Write(pkt, 0, pkt.Length)
            pos += n
            id += 1
            If last Then Exit Do
        Loop
        s.Flush()
    End Sub
End Class

''' <summary>An error reported to the client as an ERROR token with SQL Server's number and text.</summary>
Public Class SqlError
    Inherits Exception
    Public ReadOnly Number As Integer
    Public ReadOnly Severity As Integer
    Public Proc As String = ""

    Public Sub New(number As Integer, message As String, Optional severity As Integer = 16)
        MyBase.New(message)
        Me.Number = number
        Me.Severity = severity
    End Sub
End Class
