' Stand-in for the product's SQL Server (TDS over SQLite) for tests and local runs.
' Usage: SqlServer DATADIR [PORT]. Serves TDS 7.4 on 127.0.0.1 (port 1433 by default, 0: a free one, printed); the database named
' at login is DATADIR/<name>.db, made from schema.sql when missing. One thread per client connection.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Microsoft.Data.Sqlite

Module Program
    Public DataDir As String
    Public ReadOnly CreateLock As New Object
    Private spids As Integer = 50

    Function Main(args As String()) As Integer
        If args.Length < 1 Then Console.Error.WriteLine("usage: SqlServer DATADIR [PORT]") : Return 2
        DataDir = Path.GetFullPath(args(0))
        Directory.CreateDirectory(DataDir)
        Dim port = If(args.Length > 1, Integer.Parse(args(1)), 1433)
        Encoding.RegisterProvider(CodePagesEncodingProvider.Instance)
        Dim listener As New TcpListener(IPAddress.Loopback, port)
        listener.Start()
        Console.WriteLine("listening on 127.0.0.1:" & CType(listener.LocalEndpoint, IPEndPoint).Port)
        Console.Out.Flush()
        Do
            Dim s As New Session(listener.AcceptTcpClient(), Interlocked.Increment(spids))
            Dim t As New Thread(AddressOf s.Run) With {.IsBackground = True}
            t.Start()
        Loop
    End Function
End Module

''' <summary>One client connection and its SQLite connection.</summary>
Partial Class Session
    ReadOnly client As TcpClient, ns As NetworkStream, spid As Integer
    Dim pktSize As Integer = 4096
    Dim db As SqliteConnection
    Dim tran As Long
    Dim o As W

    Sub New(c As TcpClient, id As Integer)
        client = c : ns = c.GetStream() : spid = id
        c.NoDelay = True
    End Sub

    Sub Run()
        Try
            Do
                Dim typ, st As Integer
                Dim msg = ReadMsg(typ, st)
                o = New W : cur = Nothing : procName = ""
                Try
                    If (st And &H18) <> 0 AndAlso InTran Then Exec("ROLLBACK")  ' reset of a pooled connection
                    Select Case typ
                        Case &H12 : Prelogin()
                        Case &H10 : Login(New R(msg))
                        Case 1 : Batch(New R(msg))
                        Case 3 : Rpc(New R(msg))
                        Case 14 : TransactionManager(New R(msg))
                        Case 6 : Done(&HFD, &H20, 0, 0)                          ' attention: DONE_ATTN
                        Case Else : Throw New InvalidDataException("packet type " & typ & " not supported")
                    End Select
                Catch ex As Exception
                    If TypeOf ex IsNot SqliteException AndAlso TypeOf ex IsNot SqlError Then Console.Error.WriteLine("SqlServer: " & ex.ToString())
                    WriteError(ex)
                    Done(If(typ = 3, &HFE, &HFD), 2, 0, 0)                        ' DONE_ERROR
                End Try
                Send()
            Loop
        Catch ex As Exception                                                   ' the client went away, or a broken message
            If TypeOf ex IsNot IOException AndAlso TypeOf ex IsNot ObjectDisposedException Then Console.Error.WriteLine("SqlServer: " & ex.ToString())
        Finally
            If db IsNot Nothing Then db.Dispose()
            client.Dispose()
        End Try
    End Sub

    ''' <summary>Reads the packets of one message up to the one marked EOM; gives its type and first status.</summary>
    Function ReadMsg(ByRef typ As Integer, ByRef st As Integer) As Byte()
        Dim ms As New MemoryStream, h(7) As Byte
        Do
            ns.ReadExactly(h, 0, 8)
            If ms.Length = 0 Then typ = h(0) : st = h(1)
            Dim len = (CInt(h(2)) << 8 Or h(3)) - 8
            Dim b(len - 1) As Byte
            ns.ReadExactly(b, 0, len)
            ms.Write(b, 0, len)
            If (h(1) And 1) <> 0 Then Return ms.ToArray()
        Loop
    End Function

    ''' <summary>Sends the answer in packets of the negotiated size (type 4, EOM on the last).</summary>
    Sub Send()
        Dim data = o.ToArray(), outp As New MemoryStream, pos = 0, id = 1
        Do
            Dim n = Math.Min(pktSize - 8, data.Length - pos), last = pos + n >= data.Length
            outp.Write(New Byte() {4, If(last, 1, 0), CByte((n + 8) >> 8), CByte((n + 8) And 255), CByte(spid >> 8), CByte(spid And 255), CByte(id And 255), 0}, 0, 8)
            outp.Write(data, pos, n)
            pos += n : id += 1
            If last Then Exit Do
        Loop
        ns.Write(outp.GetBuffer(), 0, CInt(outp.Length))
    End Sub

    Sub Prelogin()
        ' Options (token, offset, length): VERSION 16.0.4000, ENCRYPTION = ENCRYPT_NOT_SUP, INSTOPT ok,
        ' THREADID empty, MARS off; then the terminator and the data.
        o.Bs(New Byte() {0, 0, 26, 0, 6, 1, 0, 32, 0, 1, 2, 0, 33, 0, 1, 3, 0, 34, 0, 0, 4, 0, 34, 0, 1, &HFF,
              16, 0, &HF, &HA0, 0, 0, 2, 0, 0})
    End Sub

    Sub Login(r As R)
        r.P = 8
        Dim asked = r.I32()
        pktSize = If(asked = 0, 4096, Math.Max(512, Math.Min(32767, asked)))
        r.P = 68                                                                ' ibDatabase, cchDatabase
        Dim off = r.U16(), len = r.U16()
        r.P = off
        Dim name = r.Str(len)
        If name = "" Then name = "master"
        OpenDb(name)
        EnvChange(1, name, "master")
        EnvChange(4, CStr(pktSize), "4096")
        Dim e As New W : e.B(7) : e.BBin(Collation) : e.B(0)
        o.Tok(&HE3, e)
        Dim a As New W
        a.B(1) : a.Bs({&H74, 0, 0, 4}) : a.BVar("SQL Server stand-in") : a.Bs({16, 0, &HF, &HA0})
        o.Tok(&HAD, a)                                                          ' LOGINACK, TDS 7.4
        Done(&HFD, 0, 0, 0)
    End Sub

    Sub EnvChange(type As Integer, nv As String, ov As String)
        Dim e As New W : e.B(type) : e.BVar(nv) : e.BVar(ov)
        o.Tok(&HE3, e)
    End Sub

    Sub EnvChange(type As Integer, nv As Byte(), ov As Byte())
        Dim e As New W : e.B(type) : e.BBin(nv) : e.BBin(ov)
        o.Tok(&HE3, e)
    End Sub

    ''' <summary>DONE (FD), DONEPROC (FE) or DONEINPROC (FF); gives the place of its status for PatchLast.</summary>
    Function Done(tok As Integer, status As Integer, curCmd As Integer, count As Long) As Long
        o.B(tok)
        Dim at = o.Position
        o.U16(status) : o.U16(curCmd) : o.I64(count)
        Return at
    End Function

    ReadOnly Property InTran As Boolean
        Get
            Return db IsNot Nothing AndAlso SQLitePCL.raw.sqlite3_get_autocommit(db.Handle) = 0
        End Get
    End Property

    Sub TransactionManager(r As R)
        r.SkipHeaders()
        Dim req = r.U16()
        Select Case req
            Case 5                                                              ' TM_BEGIN_XACT
                Exec("BEGIN") : tran += 1
                EnvChange(8, BitConverter.GetBytes(tran), {})
            Case 7, 8                                                           ' TM_COMMIT_XACT, TM_ROLLBACK_XACT
                Dim name = r.Str(r.B()), again = r.Left > 0 AndAlso (r.B() And 1) <> 0
                If req = 8 AndAlso name <> "" Then
                    Exec("ROLLBACK TO """ & name.Replace("""", """""") & """")
                Else
                    If InTran Then Exec(If(req = 7, "COMMIT", "ROLLBACK"))
                    EnvChange(If(req = 7, 9, 10), {}, BitConverter.GetBytes(tran))
                    If again Then
                        Exec("BEGIN") : tran += 1
                        EnvChange(8, BitConverter.GetBytes(tran), {})
                    End If
                End If
        End Select
        Done(&HFD, 0, 0, 0)
    End Sub
End Class
