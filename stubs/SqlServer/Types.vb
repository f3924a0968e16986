' Stands in for SQL Server's data types on the wire (TDS TYPE_INFO and values): decodes the
' client's RPC parameters and bulk rows, and encodes SQLite values as typed columns.

Public Module Wire
    Public ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Public Const IsoFmt As String = "yyyy-MM-dd HH:mm:ss"
    Private ReadOnly DateFormats As String() = {"yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-dd", "yyyy-MM-ddTHH:mm:ss",
        "yyyy-MM-ddTHH:mm:ss.FFFFFFF", "d/M/yyyy", "d/M/yyyy H:mm:ss", "d/M/yyyy H:mm", "d-M-yyyy", "d-M-yyyy H:mm:ss", "yyyyMMdd"}

    Public Function IsNull(v As Object) As Boolean
        Return v Is Nothing OrElse TypeOf v Is DBNull
    End Function

    Public Function ToDate(v As Object, ByRef d As DateTime) As Boolean
        If IsNull(v) Then Return False
        If TypeOf v Is DateTime Then d = CType(v, DateTime) : Return True
        Return DateTime.TryParseExact(Convert.ToString(v, Inv).Trim(), DateFormats, Inv, DateTimeStyles.None, d)
    End Function

    Public Function Iso(d As DateTime) As String
        Return d.ToString(IsoFmt, Inv)
    End Function

    ''' <summary>A client value as SQLite stores it: dates as ISO text, decimals as doubles, bits as 0/1.</summary>
    Public Function ForSqlite(v As Object) As Object
        If IsNull(v) Then Return DBNull.Value
        If TypeOf v Is DateTime Then Return Iso(CType(v, DateTime))
        If TypeOf v Is Decimal Then Return CDbl(v)
        If TypeOf v Is Boolean Then Return If(CBool(v), 1L, 0L)
        If TypeOf v Is Guid Then Return v.ToString().ToUpperInvariant()
        If TypeOf v Is String Then Return Translator.DateLiteral(CStr(v))
        Return v
    End Function

    ' ---- reading values the client sends (RPC parameters, bulk rows) ----
    ''' <summary>TYPE_INFO as the client writes it.</summary>
    Public Class TypeInfo
        Public T As Byte, MaxLen As Integer, Scale As Byte
    End Class

    Public Function ReadTypeInfo(r As BinaryReader) As TypeInfo
        Dim ti As New TypeInfo With {.T = r.ReadByte()}
        Select Case ti.T
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24 : ti.MaxLen = r.ReadByte()  ' INTN BITN FLTN MONEYN DATETIMN GUID
            Case &H30, &H32 : ti.MaxLen = 1                                     ' INT1 BIT
            Case &H34 : ti.MaxLen = 2                                           ' INT2
            Case &H38, &H3B, &H7A, &H3A : ti.MaxLen = 4                         ' INT4 FLT4 MONEY4 DATETIM4
            Case &H7F, &H3E, &H3C, &H3D : ti.MaxLen = 8                         ' INT8 FLT8 MONEY DATETIME
            Case &H6A, &H6C : r.ReadByte() : r.ReadByte() : ti.Scale = r.ReadByte() ' DECIMALN NUMERICN: length, precision, scale
            Case &H28                                                           ' DATEN
            Case &H29, &H2A, &H2B : ti.Scale = r.ReadByte()                     ' TIMEN DATETIME2N DATETIMEOFFSETN
            Case &HE7, &HEF, &HA7, &HAF : ti.MaxLen = r.ReadUInt16() : r.ReadBytes(5) ' (N)VARCHAR (N)CHAR + collation
            Case &HA5, &HAD : ti.MaxLen = r.ReadUInt16()                        ' VARBINARY BINARY
            Case &H63, &H23 : ti.MaxLen = r.ReadInt32() : r.ReadBytes(5)        ' NTEXT TEXT
            Case &H22 : ti.MaxLen = r.ReadInt32()                               ' IMAGE
            ' Types that SQL Server accepts, such as xml, sql_variant, user-defined types and
            ' table-valued parameters, are refused here with an exception.
            Case Else : Throw New NotSupportedException("data type 0x" & ti.T.ToString("X2") & " is not supported")
        End Select
        Return ti
    End Function

    Public Function ReadValue(r As BinaryReader) As Object
        Return ReadData(r, ReadTypeInfo(r))
    End Function

    Public Function ReadData(r As BinaryReader, ti As TypeInfo) As Object
        Dim t = ti.T
        Select Case t
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24
                Dim n = r.ReadByte()
                If n = 0 Then Return DBNull.Value
                Return Fixed(t, r.ReadBytes(n))
            Case &H30, &H34, &H38, &H7F, &H32, &H3B, &H3E, &H3C, &H7A, &H3D, &H3A
                Dim nt As Byte = If(t = &H32, &H68, If(t = &H3B OrElse t = &H3E, &H6D, If(t = &H3C OrElse t = &H7A, &H6E, If(t = &H3D OrElse t = &H3A, &H6F, &H26))))
                Return Fixed(nt, r.ReadBytes(ti.MaxLen))
            Case &H6A, &H6C
                Dim n = r.ReadByte()
                If n = 0 Then Return DBNull.Value
                Dim sign = r.ReadByte()
                Dim mag = New BigInteger(r.ReadBytes(n - 1).Concat({CByte(0)}).ToArray())
                Dim d = CDec(mag) / CDec(BigInteger.Pow(10, ti.Scale))
                Return If(sign = 0, -d, d)
            Case &H28
                If r.ReadByte() = 0 Then Return DBNull.Value
                Return New DateTime(1, 1, 1).AddDays(Days3(r.ReadBytes(3)))
            Case &H29, &H2A, &H2B
                If r.ReadByte() = 0 Then Return DBNull.Value
                Dim tl = If(ti.Scale <= 2, 3, If(ti.Scale <= 4, 4, 5))
                Dim tb = r.ReadBytes(tl).Concat(New Byte(7 - tl) {}).ToArray()
                Dim ticks = BitConverter.ToInt64(tb, 0) * CLng(Math.Pow(10, 7 - ti.Scale))
                If t = &H29 Then Return New DateTime(1900, 1, 1).AddTicks(ticks)
                Dim d = New DateTime(1, 1, 1).AddDays(Days3(r.ReadBytes(3))).AddTicks(ticks)
                If t = &H2B Then d = d.AddMinutes(r.ReadInt16())
                Return d
            Case &HE7, &HEF, &HA7, &HAF, &HA5, &HAD
                Dim data As Byte()
                If ti.MaxLen = &HFFFF Then
                    data = ReadPlp(r)
                Else
                    Dim n = r.ReadUInt16()
                    data = If(n = &HFFFF, Nothing, r.ReadBytes(n))
                End If
                If data Is Nothing Then Return DBNull.Value
                If t = &HA5 OrElse t = &HAD Then Return data
                Return If(t = &HE7 OrElse t = &HEF, Encoding.Unicode.GetString(data), Encoding.Latin1.GetString(data))
            Case Else ' NTEXT TEXT IMAGE (as RPC parameters: a length and the data)
                Dim n = r.ReadInt32()
                If n = -1 Then Return DBNull.Value
                Dim data = r.ReadBytes(n)
                Return If(t = &H22, CObj(data), If(t = &H63, Encoding.Unicode.GetString(data), Encoding.Latin1.GetString(data)))
        End Select
    End Function

    Private Function Days3(b As Byte()) As Integer
        Return CInt(b(0)) Or (CInt(b(1)) << 8) Or (CInt(b(2)) << 16)
    End Function

    Private Function ReadPlp(r As BinaryReader) As Byte()
        Dim total = r.ReadUInt64()
        If total = &HFFFFFFFFFFFFFFFFUL Then Return Nothing
        Dim ms As New MemoryStream
        Do
            Dim n = r.ReadUInt32()
            If n = 0 Then Exit Do
            ms.Write(r.ReadBytes(CInt(n)), 0, CInt(n))
        Loop
        Return ms.ToArray()
    End Function

    Private Function Fixed(t As Byte, b As Byte()) As Object
        Select Case t
            Case &H26
                Select Case b.Length
                    Case 1 : Return CLng(b(0))
                    Case 2 : Return CLng(BitConverter.ToInt16(b, 0))
                    Case 4 : Return CLng(BitConverter.ToInt32(b, 0))
                    Case Else : Return BitConverter.ToInt64(b, 0)
                End Select
            Case &H68 : Return If(b(0) <> 0, 1L, 0L)
            Case &H6D : Return If(b.Length = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
            Case &H6E
                If b.Length = 4 Then Return BitConverter.ToInt32(b, 0) / 10000D
                Return ((CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4)) / 10000D
            Case &H6F
                If b.Length = 4 Then Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
                Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) * 10 / 3.0))
            Case Else : Return New Guid(b)
        End Select
    End Function
End Module

''' <summary>The type of a result column, as sent in COLMETADATA, and how its values go on the wire.</summary>
Public Class ColType
    Public Tds As Byte, Size As Integer, Prec As Byte = 18, Scale As Byte, Max As Boolean

    Sub New(tds As Byte, Optional size As Integer = 0)
        Me.Tds = tds : Me.Size = size
    End Sub

    ''' <summary>From the type a column was declared with; Nothing when it says nothing useful.</summary>
    Shared Function FromDecl(decl As String) As ColType
        If String.IsNullOrWhiteSpace(decl) Then Return Nothing
        Dim d = decl.ToLowerInvariant().Replace(" ", "")
        Dim m = Regex.Match(d, "^([a-z0-9_]+)(?:\((max|\d+)(?:,(\d+))?\))?")
        Dim name = m.Groups(1).Value, arg = m.Groups(2).Value
        If name.EndsWith("_max") Then name = name.Substring(0, name.Length - 4) : arg = "max"
        If name.EndsWith("_real") Then name = name.Substring(0, name.Length - 5)
        Select Case name
            Case "int", "integer", "smallint", "tinyint", "bigint"
                ' Every integer declaration is reported as a 4- or 8-byte INTN. SQL Server instead
                ' describes tinyint and smallint columns with lengths 1 and 2.
                Return New ColType(&H26, If(name = "bigint", 8, 4))
            Case "bit" : Return New ColType(&H68, 1)
            ' real also goes out as an 8-byte float. SQL Server reports real as a 4-byte FLTN.
            Case "float", "real", "double" : Return New ColType(&H6D, 8)
            ' smallmoney is sent as 8-byte money. SQL Server describes smallmoney as a 4-byte
            ' MONEYN.
            Case "money", "smallmoney" : Return New ColType(&H6E, 8)
            Case "decimal", "numeric"
                Dim c As New ColType(&H6A, 17)
                If arg <> "" Then c.Prec = CByte(Math.Min(38, CInt(arg)))
                If m.Groups(3).Value <> "" Then c.Scale = CByte(m.Groups(3).Value) Else If arg = "" Then c.Scale = 0
                Return c
            Case "datetime", "smalldatetime", "date", "datetime2", "datetimeoffset"
                ' Every date and time declaration is sent as 8-byte DATETIME. SQL Server uses
                ' DATEN, DATETIME2N and DATETIMEOFFSETN for date, datetime2 and datetimeoffset,
                ' which keeps their range, precision and offset.
                Return New ColType(&H6F, 8)
            Case "char", "varchar", "nchar", "nvarchar", "text", "ntext", "xml", "uniqueidentifier", "sysname"
                ' Character, xml and uniqueidentifier declarations all go out as NVARCHAR. SQL
                ' Server sends char and varchar as single-byte character types, uniqueidentifier
                ' as GUID and xml as its own XML type.
                Dim c As New ColType(&HE7, If(name = "uniqueidentifier", 36, 4000))
                If arg = "max" OrElse name.EndsWith("text") OrElse name = "xml" Then c.Max = True Else If arg <> "" Then c.Size = Math.Max(1, CInt(arg))
                If c.Size > 4000 Then c.Max = True
                Return c
            Case "binary", "varbinary", "image", "timestamp", "rowversion", "blob"
                Dim c As New ColType(&HA5, 8000)
                If arg = "max" OrElse name = "image" OrElse name = "blob" Then c.Max = True Else If arg <> "" Then c.Size = CInt(arg)
                Return c
        End Select
        Return Nothing
    End Function

    ''' <summary>For a computed column: from the values it holds.</summary>
    Shared Function FromValues(rows As List(Of Object()), i As Integer) As ColType
        Dim allInt = True, allNum = True, allDate = True, anyBlob = False, any = False, maxLen = 1
        For Each r In rows
            Dim v = r(i)
            If IsNull(v) Then Continue For
            any = True
            If TypeOf v Is Byte() Then anyBlob = True : Continue For
            If TypeOf v Is Long Then
                If CLng(v) > Integer.MaxValue OrElse CLng(v) < Integer.MinValue Then maxLen = Math.Max(maxLen, 20)
            Else
                allInt = False
            End If
            If Not (TypeOf v Is Long OrElse TypeOf v Is Double) Then allNum = False
            Dim s = Convert.ToString(v, Inv)
            maxLen = Math.Max(maxLen, s.Length)
            If Not (TypeOf v Is String AndAlso Regex.IsMatch(s, "^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d(\.\d+)?$")) Then allDate = False
        Next
        If Not any Then Return New ColType(&HE7, 4000)
        If anyBlob Then Return New ColType(&HA5, 8000) With {.Max = True}
        If allInt Then Return New ColType(&H26, If(maxLen >= 20, 8, 4))
        If allNum Then Return New ColType(&H6D, 8)
        If allDate Then Return New ColType(&H6F, 8)
        Return New ColType(&HE7, 4000) With {.Max = maxLen > 4000}
    End Function

    ''' <summary>TYPE_INFO of the column in COLMETADATA.</summary>
    Sub WriteInfo(w As TdsOut)
        w.B(Tds)
        Select Case Tds
            Case &H6A : w.B(17) : w.B(Prec) : w.B(Scale)
            Case &HE7 : w.U16(If(Max, &HFFFF, Size * 2)) : w.Bytes(TdsOut.Collation)
            Case &HA5 : w.U16(If(Max, &HFFFF, Size))
            Case Else : w.B(Size)
        End Select
    End Sub

    ''' <summary>Writes a SQLite value in this type; a value that does not convert goes as NULL.</summary>
    Sub WriteValue(w As TdsOut, v As Object)
        Dim bytes As Byte() = Nothing
        If Not IsNull(v) Then
            Try
                bytes = Encode(v)
            Catch ex As Exception
                bytes = Nothing
            End Try
        End If
        If Tds = &HE7 OrElse Tds = &HA5 Then
            If Max Then
                If bytes Is Nothing Then w.I64(-1) : Return
                w.I64(bytes.Length)
                If bytes.Length > 0 Then w.I32(bytes.Length) : w.Bytes(bytes)
                w.I32(0)
            Else
                If bytes Is Nothing Then w.U16(&HFFFF) : Return
                w.U16(bytes.Length) : w.Bytes(bytes)
            End If
        Else
            If bytes Is Nothing Then w.B(0) : Return
            w.B(bytes.Length) : w.Bytes(bytes)
        End If
    End Sub

    Private Function Encode(v As Object) As Byte()
        Select Case Tds
            Case &H26
                Dim l = If(TypeOf v Is String, CLng(Decimal.Parse(CStr(v), Inv)), Convert.ToInt64(v, Inv))
                Return If(Size = 8, BitConverter.GetBytes(l), BitConverter.GetBytes(CInt(l)))
            Case &H68
                If TypeOf v Is String Then
                    Dim s = CStr(v).Trim().ToLowerInvariant()
                    Return {CByte(If(s = "true" OrElse s = "1" OrElse s = "-1", 1, 0))}
                End If
                Return {CByte(If(Convert.ToDouble(v, Inv) <> 0, 1, 0))}
            Case &H6D : Return BitConverter.GetBytes(Convert.ToDouble(v, Inv))
            Case &H6E
                Dim l = CLng(Math.Round(ToDec(v) * 10000D))
                Return BitConverter.GetBytes(CInt(l >> 32)).Concat(BitConverter.GetBytes(CUInt(l And &HFFFFFFFFL))).ToArray()
            Case &H6A
                Dim d = Math.Round(ToDec(v), Scale, MidpointRounding.AwayFromZero)
                Dim mag = BigInteger.Abs(New BigInteger(d * CDec(Math.Pow(10, Scale))))
                Dim mb = mag.ToByteArray()
                Dim res(16) As Byte
                res(0) = CByte(If(d < 0, 0, 1))
                Array.Copy(mb, 0, res, 1, Math.Min(16, mb.Length))
                Return res
            Case &H6F
                Dim d As DateTime
                ' SQL Server's datetime cannot hold dates before 1753 and rejects them. Here such
                ' a date goes out as NULL, the same as a value that does not parse.
                If Not ToDate(v, d) OrElse d.Year < 1753 Then Return Nothing
                Dim ticks = CUInt(Math.Round(d.TimeOfDay.TotalMilliseconds * 0.3))
                Return BitConverter.GetBytes(CInt((d.Date - New DateTime(1900, 1, 1)).TotalDays)).Concat(BitConverter.GetBytes(ticks)).ToArray()
            Case &HE7
                Dim s = If(TypeOf v Is Double, CDbl(v).ToString("R", Inv), If(TypeOf v Is Byte(), Encoding.UTF8.GetString(CType(v, Byte())), Convert.ToString(v, Inv)))
                If Not Max AndAlso s.Length > Size Then s = s.Substring(0, Size)
                Return Encoding.Unicode.GetBytes(s)
            Case Else
                Return If(TypeOf v Is Byte(), CType(v, Byte()), Encoding.UTF8.GetBytes(Convert.ToString(v, Inv)))
        End Select
    End Function

    Private Shared Function ToDec(v As Object) As Decimal
        If TypeOf v Is String Then Return Decimal.Parse(CStr(v).Replace(",", "."), NumberStyles.Float, Inv)
        Return Convert.ToDecimal(v, Inv)
    End Function
End Class
