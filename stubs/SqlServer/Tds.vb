' Stand-in for the product's SQL Server (TDS over SQLite) for tests and local runs.
' TDS 7.4 encoding: a token writer, a message reader, and the data types of columns and parameters.
Imports System.Globalization
Imports System.IO
Imports System.Text

''' <summary>Token buffer of one answer: little-endian numbers and UTF-16 strings.</summary>
Class W
    Inherits MemoryStream
    Sub B(v As Integer)
        WriteByte(CByte(v And &HFF))
    End Sub
    Sub U16(v As Integer)
        B(v) : B(v >> 8)
    End Sub
    Sub I32(v As Integer)
        Bs(BitConverter.GetBytes(v))
    End Sub
    Sub I64(v As Long)
        Bs(BitConverter.GetBytes(v))
    End Sub
    Sub Bs(a As Byte())
        Write(a, 0, a.Length)
    End Sub
    ''' <summary>B_VARCHAR: length in characters on one byte.</summary>
    Sub BVar(s As String)
        B(s.Length) : Bs(Encoding.Unicode.GetBytes(s))
    End Sub
    ''' <summary>B_VARBYTE.</summary>
    Sub BBin(a As Byte())
        B(a.Length) : Bs(a)
    End Sub
    ''' <summary>A token with a two-byte length before its body.</summary>
    Sub Tok(t As Integer, body As W)
        B(t) : U16(CInt(body.Length)) : Bs(body.ToArray())
    End Sub
End Class

''' <summary>Reads a whole client message.</summary>
Class R
    ReadOnly d As Byte()
    Public P As Integer
    Sub New(data As Byte())
        d = data
    End Sub
    ReadOnly Property Left As Integer
        Get
            Return d.Length - P
        End Get
    End Property
    Function B() As Integer
        P += 1 : Return d(P - 1)
    End Function
    Function U16() As Integer
        P += 2 : Return BitConverter.ToUInt16(d, P - 2)
    End Function
    Function I32() As Integer
        P += 4 : Return BitConverter.ToInt32(d, P - 4)
    End Function
    Function I64() As Long
        P += 8 : Return BitConverter.ToInt64(d, P - 8)
    End Function
    Function Bytes(n As Integer) As Byte()
        Dim a(n - 1) As Byte
        Array.Copy(d, P, a, 0, n) : P += n
        Return a
    End Function
    Function Str(chars As Integer) As String
        Return Encoding.Unicode.GetString(Bytes(chars * 2))
    End Function
    ''' <summary>ALL_HEADERS: a total length that counts itself.</summary>
    Sub SkipHeaders()
        Dim total = I32()
        P += total - 4
    End Sub
End Class

''' <summary>TYPE_INFO of a column or of a parameter sent back: T is the TDS type, L its length.</summary>
Class Col
    Public T, L As Integer, Pr As Integer = 19, Sc As Integer = 2, Name As String = "", Flags As Integer = 9
    Sub New(t As Integer, l As Integer)
        Me.T = t : Me.L = l
    End Sub
End Class

''' <summary>An RPC parameter: name with its @, status (1 = output), type as sent, value (Nothing for NULL).</summary>
Class P
    Public Name As String, Status, T, L, Pr, Sc As Integer, V As Object
End Class

Module Tds
    Public ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    ''' <summary>Latin1_General_CI_AS: LCID 0x0409, flags 0xD0, sort id 52 (code page 1252).</summary>
    Public ReadOnly Collation As Byte() = {&H9, &H4, &HD0, 0, &H34}
    Public Const INTN = &H26, BITN = &H68, FLTN = &H6D, DECN = &H6A, NUMN = &H6C, NVARCHAR = &HE7, VARBIN = &HA5

    Function IsNull(v As Object) As Boolean
        Return v Is Nothing OrElse TypeOf v Is DBNull
    End Function

    ''' <summary>Values that only fit a (n)varchar(max) or varbinary(max): sent as PLP.</summary>
    Function IsLong(v As Object) As Boolean
        Return (TypeOf v Is String AndAlso CStr(v).Length > 4000) OrElse (TypeOf v Is Byte() AndAlso CType(v, Byte()).Length > 4000)
    End Function

    Sub TypeInfo(w As W, c As Col)
        w.B(c.T)
        Select Case c.T
            Case INTN, BITN, FLTN : w.B(c.L)
            Case DECN, NUMN : w.B(17) : w.B(c.Pr) : w.B(c.Sc)
            Case NVARCHAR : w.U16(c.L) : w.Bs(Collation)
            Case Else : w.U16(c.L)
        End Select
    End Sub

    Sub Value(w As W, c As Col, v As Object)
        Select Case c.T
            Case NVARCHAR, VARBIN
                If IsNull(v) Then
                    If c.L = &HFFFF Then w.I64(-1) Else w.U16(&HFFFF)
                    Return
                End If
                Dim b As Byte() = If(TypeOf v Is Byte(), v, Nothing)
                If c.T = NVARCHAR Then
                    b = Encoding.Unicode.GetBytes(If(b IsNot Nothing, Convert.ToHexString(b), If(TypeOf v Is DateTime, CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fff"), Convert.ToString(v, Inv))))
                ElseIf b Is Nothing Then
                    b = Encoding.UTF8.GetBytes(Convert.ToString(v, Inv))
                End If
                If c.L <> &HFFFF Then w.U16(b.Length) : w.Bs(b) : Return
                w.I64(b.Length)                                   ' PLP: total length, one chunk, terminator
                If b.Length > 0 Then w.I32(b.Length) : w.Bs(b)
                w.I32(0)
                Return
        End Select
        If IsNull(v) Then w.B(0) : Return
        Select Case c.T
            Case INTN
                w.B(c.L) : w.Write(BitConverter.GetBytes(Convert.ToInt64(v, Inv)), 0, c.L)
            Case BITN
                w.B(1) : w.B(If(Convert.ToDouble(v, Inv) <> 0, 1, 0))
            Case FLTN
                Dim x = Convert.ToDouble(v, Inv)
                w.B(c.L) : w.Bs(If(c.L = 4, BitConverter.GetBytes(CSng(x)), BitConverter.GetBytes(x)))
            Case DECN, NUMN
                Dim x = Math.Round(Convert.ToDecimal(v, Inv), c.Sc, MidpointRounding.AwayFromZero)
                Dim bits = Decimal.GetBits(Decimal.Truncate(Math.Abs(x) * CDec(Math.Pow(10, c.Sc))))
                w.B(17) : w.B(If(x < 0, 0, 1))
                For i = 0 To 2 : w.I32(bits(i)) : Next
                w.I32(0)
        End Select
    End Sub

    ''' <summary>The type a result column gets: its declared SQLite type, else the type of its first value.</summary>
    Function ColOf(decl As String, v As Object) As Col
        Dim d = If(decl, "").ToLowerInvariant()
        If d = "" Then d = If(TypeOf v Is Long, "bigint", If(TypeOf v Is Double, "float", If(TypeOf v Is Byte(), "blob", "text")))
        If d.Contains("bigint") Then Return New Col(INTN, 8)
        If d.Contains("int") Then Return New Col(INTN, 4)
        If d = "bit" Then Return New Col(BITN, 1)
        If d.Contains("dec") OrElse d.Contains("num") OrElse d.Contains("money") Then Return New Col(DECN, 17)
        If d.Contains("float") OrElse d.Contains("real") OrElse d.Contains("doub") Then Return New Col(FLTN, 8)
        If d.Contains("blob") OrElse d.Contains("binary") Then Return New Col(VARBIN, 8000)
        Return New Col(NVARCHAR, 8000)
    End Function

    ''' <summary>The type an output parameter comes back in: the type the client sent, or a fitting one.</summary>
    Function ColOf(p As P) As Col
        Select Case p.T
            Case INTN, FLTN : Return New Col(p.T, p.L)
            Case &H30 : Return New Col(INTN, 1)
            Case &H34 : Return New Col(INTN, 2)
            Case &H38 : Return New Col(INTN, 4)
            Case &H7F : Return New Col(INTN, 8)
            Case BITN, &H32 : Return New Col(BITN, 1)
            Case &H3B : Return New Col(FLTN, 4)
            Case &H3E : Return New Col(FLTN, 8)
            Case DECN, NUMN, &H37, &H3F : Return New Col(If(p.T = NUMN, NUMN, DECN), 17) With {.Pr = p.Pr, .Sc = p.Sc}
            Case &H6E, &H3C, &H7A : Return New Col(DECN, 17) With {.Pr = 19, .Sc = 4}
            Case VARBIN, &HAD, &H25, &H2D, &H22 : Return New Col(VARBIN, 8000)
            Case Else : Return New Col(NVARCHAR, 8000)
        End Select
    End Function

    ''' <summary>Reads one RPC parameter: name, status, TYPE_INFO and value.</summary>
    Function ReadParam(r As R) As P
        Dim p As New P With {.Name = r.Str(r.B()), .Status = r.B(), .T = r.B()}
        Dim n = -1, b As Byte() = Nothing
        Select Case p.T
            Case &H1F : n = -1                                    ' NULL type
            Case &H30, &H32 : n = 1                               ' INT1, BIT
            Case &H34 : n = 2                                     ' INT2
            Case &H38, &H3A, &H3B, &H7A : n = 4                   ' INT4, DATETIM4, FLT4, MONEY4
            Case &H7F, &H3C, &H3D, &H3E : n = 8                   ' INT8, MONEY, DATETIME, FLT8
            Case DECN, NUMN, &H37, &H3F : p.L = r.B() : p.Pr = r.B() : p.Sc = r.B() : n = r.B()
            Case &H28 : n = r.B()                                 ' DATEN
            Case &H29, &H2A, &H2B : p.Sc = r.B() : n = r.B()      ' TIMEN, DATETIME2N, DATETIMEOFFSETN
            Case VARBIN, &HA7, &HAD, &HAF, NVARCHAR, &HEF
                p.L = r.U16()
                If p.T <> VARBIN AndAlso p.T <> &HAD Then r.Bytes(5)
                If p.L = &HFFFF Then                              ' PLP: total length, then chunks up to a zero length
                    If r.I64() <> -1 Then
                        Dim ms As New MemoryStream
                        Do
                            Dim k = r.I32()
                            If k = 0 Then Exit Do
                            ms.Write(r.Bytes(k), 0, k)
                        Loop
                        b = ms.ToArray()
                    End If
                Else
                    n = r.U16()
                    If n = &HFFFF Then n = -1
                End If
            Case &H22, &H23, &H63                                 ' IMAGE, TEXT, NTEXT
                p.L = r.I32()
                If p.T <> &H22 Then r.Bytes(5)
                n = r.I32()
            Case Else                                             ' INTN, BITN, FLTN, MONEYN, DATETIMN, GUID, old (var)char/binary
                p.L = r.B() : n = r.B()
        End Select
        If p.T >= &H24 AndAlso p.T <= &H6F AndAlso n = 0 AndAlso b Is Nothing Then n = -1
        If b Is Nothing AndAlso n >= 0 Then b = r.Bytes(n)
        If b IsNot Nothing Then p.V = Decode(p, b)
        Return p
    End Function

    Private Function Decode(p As P, b As Byte()) As Object
        Select Case p.T
            Case INTN, &H30, &H34, &H38, &H7F
                Select Case b.Length
                    Case 1 : Return CLng(b(0))
                    Case 2 : Return CLng(BitConverter.ToInt16(b, 0))
                    Case 4 : Return CLng(BitConverter.ToInt32(b, 0))
                    Case Else : Return BitConverter.ToInt64(b, 0)
                End Select
            Case BITN, &H32 : Return b(0) <> 0
            Case FLTN, &H3B, &H3E : Return If(b.Length = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
            Case &H6E, &H3C, &H7A
                If b.Length = 4 Then Return BitConverter.ToInt32(b, 0) / 10000D
                Return ((CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4)) / 10000D
            Case DECN, NUMN, &H37, &H3F                           ' sign byte, then the magnitude
                Dim m(15) As Byte
                Array.Copy(b, 1, m, 0, b.Length - 1)
                Return New Decimal(BitConverter.ToInt32(m, 0), BitConverter.ToInt32(m, 4), BitConverter.ToInt32(m, 8), b(0) = 0, CByte(p.Sc))
            Case &H6F, &H3A, &H3D
                If b.Length = 4 Then Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
                Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(b, 0)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(b, 4) * 10 / 3.0))
            Case &H28 : Return New DateTime(1, 1, 1).AddDays(b(0) Or CInt(b(1)) << 8 Or CInt(b(2)) << 16)
            Case &H2A                                             ' time (scaled ticks) then date (days)
                Dim t(7) As Byte, k = b.Length - 3
                Array.Copy(b, t, k)
                Return New DateTime(1, 1, 1).AddDays(b(k) Or CInt(b(k + 1)) << 8 Or CInt(b(k + 2)) << 16).AddTicks(BitConverter.ToInt64(t, 0) * CLng(Math.Pow(10, 7 - p.Sc)))
            Case NVARCHAR, &HEF, &H63 : Return Encoding.Unicode.GetString(b)
            Case &HA7, &HAF, &H27, &H2F, &H23 : Return Encoding.GetEncoding(1252).GetString(b)
            Case &H24 : Return New Guid(b).ToString()
            Case Else : Return b
        End Select
    End Function
End Module
