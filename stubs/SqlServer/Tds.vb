' Stands in for SQL Server's side of the TDS protocol (version 7.4): reading request
' messages from the client and writing token streams (result sets, row counts, errors).

''' <summary>Reads one TDS message (one or more packets up to the end-of-message bit).</summary>
Public Class TdsIn
    Public Shared Function ReadMessage(s As Stream, ByRef type As Byte, ByRef status As Byte) As Byte()
        Dim ms As New MemoryStream, hdr(7) As Byte, first = True
        Do
            If Not ReadFull(s, hdr, 8) Then Return Nothing
            If first Then type = hdr(0) : status = hdr(1) : first = False
            Dim len = hdr(2) * 256 + hdr(3)
            Dim body(len - 9) As Byte
            If len > 8 AndAlso Not ReadFull(s, body, len - 8) Then Return Nothing
            ms.Write(body, 0, len - 8)
            If (hdr(1) And 1) = 1 Then Exit Do
        Loop
        Return ms.ToArray()
    End Function

    Private Shared Function ReadFull(s As Stream, buf As Byte(), n As Integer) As Boolean
        Dim got = 0
        While got < n
            Dim k = s.Read(buf, got, n - got)
            If k <= 0 Then Return False
            got += k
        End While
        Return True
    End Function
End Class

''' <summary>Builds a token stream and sends it as TDS packets.</summary>
Public Class TdsOut
    Public Buf As New MemoryStream
    Public Shared ReadOnly Collation As Byte() = {&H9, &H4, &HD0, &H0, &H34} ' Latin1 CI_AS, code page 1252

    Sub B(v As Integer)
        Buf.WriteByte(CByte(v And &HFF))
    End Sub
    Sub U16(v As Integer)
        B(v) : B(v >> 8)
    End Sub
    Sub I32(v As Integer)
        Buf.Write(BitConverter.GetBytes(v), 0, 4)
    End Sub
    Sub I64(v As Long)
        Buf.Write(BitConverter.GetBytes(v), 0, 8)
    End Sub
    Sub Bytes(v As Byte())
        Buf.Write(v, 0, v.Length)
    End Sub
    ''' <summary>B_VARCHAR: length in characters as a byte, then UTF-16.</summary>
    Sub BStr(s As String)
        s = If(s, "") : B(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub
    ''' <summary>US_VARCHAR: length in characters as a ushort, then UTF-16.</summary>
    Sub UStr(s As String)
        s = If(s, "") : U16(s.Length) : Bytes(Encoding.Unicode.GetBytes(s))
    End Sub

    ''' <summary>A token with a ushort length in front of its body.</summary>
    Sub Token(tok As Integer, body As Action(Of TdsOut))
        Dim t As New TdsOut
        body(t)
        B(tok) : U16(CInt(t.Buf.Length)) : Bytes(t.Buf.ToArray())
    End Sub

    Sub EnvChange(kind As Integer, newV As String, oldV As String)
        Token(&HE3, Sub(t)
                        t.B(kind) : t.BStr(newV) : t.BStr(oldV)
                    End Sub)
    End Sub
    Sub EnvChangeBin(kind As Integer, newV As Byte(), oldV As Byte())
        Token(&HE3, Sub(t)
                        t.B(kind) : t.B(newV.Length) : t.Bytes(newV) : t.B(oldV.Length) : t.Bytes(oldV)
                    End Sub)
    End Sub

    Sub Done(tok As Integer, status As Integer, curCmd As Integer, count As Long)
        B(tok) : U16(status) : U16(curCmd) : I64(count)
    End Sub

    Sub [Error](number As Integer, msg As String, cls As Integer)
        Token(&HAA, Sub(t)
                        t.I32(number) : t.B(1) : t.B(cls) : t.UStr(msg) : t.BStr("SQLSTUB") : t.BStr("") : t.I32(1)
                    End Sub)
    End Sub

    ''' <summary>Sends the buffer as packets of the given type and empties it.</summary>
    Sub Send(s As Stream, packetSize As Integer, Optional type As Byte = 4)
        Dim data = Buf.ToArray(), pos = 0, id = 1, room = packetSize - 8
        If Environment.GetEnvironmentVariable("SQLSTUB_TRACE") = "1" Then Console.Error.WriteLine("OUT " & BitConverter.ToString(data))
        Do
            Dim n = Math.Min(room, data.Length - pos)
            Dim last = pos + n >= data.Length
            Dim pk(n + 7) As Byte
            pk(0) = type : pk(1) = CByte(If(last, 1, 0))
            pk(2) = CByte((n + 8) >> 8) : pk(3) = CByte((n + 8) And &HFF)
            pk(6) = CByte(id And &HFF)
            Array.Copy(data, pos, pk, 8, n)
            s.Write(pk, 0, pk.Length)
            pos += n : id += 1
            If last Then Exit Do
        Loop
        s.Flush()
        Buf.SetLength(0)
    End Sub
End Class
