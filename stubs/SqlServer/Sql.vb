' Stand-in for the product's SQL Server (TDS over SQLite) for tests and local runs.
' Runs T-SQL batches and RPCs (sp_executesql and the product's stored procedures) on SQLite.
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Microsoft.Data.Sqlite

''' <summary>An error with a SQL Server number, sent as an ERROR token.</summary>
Class SqlError
    Inherits Exception
    Public ReadOnly Number As Integer
    Sub New(number As Integer, message As String)
        MyBase.New(message)
        Me.Number = number
    End Sub
End Class

Partial Class Session
    ''' <summary>Parameters of the current request, looked up for the values of a duplicate key.</summary>
    Dim cur As Dictionary(Of String, Object)
    Dim procName As String = ""
    Const RX As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline

    Sub OpenDb(name As String)
        Dim file = Path.Combine(DataDir, Path.GetFileName(name) & ".db")
        SyncLock CreateLock
            Dim isNew = Not IO.File.Exists(file)
            db = New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = file, .Pooling = False, .DefaultTimeout = 10}.ToString())
            db.Open()
            Exec("PRAGMA busy_timeout = 5000")
            Exec("PRAGMA journal_mode = WAL")
            If isNew Then
                Try
                    Exec("BEGIN;" & IO.File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "schema.sql")) & ";COMMIT")
                Catch
                    db.Dispose() : db = Nothing
                    IO.File.Delete(file)
                    Throw
                End Try
            End If
        End SyncLock
    End Sub

    Function Cmd(sql As String, prm As Dictionary(Of String, Object)) As SqliteCommand
        Dim c = db.CreateCommand()
        c.CommandText = sql
        If prm IsNot Nothing Then
            For Each kv In prm
                Dim v = kv.Value
                If IsNull(v) Then v = DBNull.Value
                ' Decimal and Single parameters are stored as double here, so a decimal value can
                ' lose digits, unlike SQL Server, which keeps decimal values exact.
                If TypeOf v Is Decimal OrElse TypeOf v Is Single Then v = CDbl(v)
                If TypeOf v Is DateTime Then v = CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fff")
                c.Parameters.AddWithValue(kv.Key, v)
            Next
        End If
        Return c
    End Function

    Sub Exec(sql As String, Optional prm As Dictionary(Of String, Object) = Nothing)
        Using c = Cmd(sql, prm)
            c.ExecuteNonQuery()
        End Using
    End Sub

    Function Scalar(sql As String, prm As Dictionary(Of String, Object)) As Object
        Using c = Cmd(sql, prm)
            Dim v = c.ExecuteScalar()
            Return If(IsNull(v), Nothing, v)
        End Using
    End Function

    Sub Batch(r As R)
        r.SkipHeaders()
        RunSql(r.Str(r.Left \ 2), Nothing, &HFD)
        If o.Length = 0 Then Done(&HFD, 0, 0, 0)
    End Sub

    ''' <summary>Runs each statement: a result set as COLMETADATA and ROWs, then a DONE (tok: FD or FF) with its count.</summary>
    Sub RunSql(sql As String, prm As Dictionary(Of String, Object), tok As Integer)
        Dim last As Long = -1
        For Each s In SplitSql(sql)
            Using c = Cmd(s, prm), rd = c.ExecuteReader()
                If rd.FieldCount = 0 Then
                    Dim verb = Regex.Match(s, "^\s*(\w*)").Groups(1).Value.ToUpperInvariant()
                    Dim curCmd = If(verb = "INSERT", &HC3, If(verb = "DELETE", &HC4, If(verb = "UPDATE", &HC5, 0)))
                    last = Done(tok, If(curCmd = 0, 1, &H11), curCmd, Math.Max(0, rd.RecordsAffected))
                    Continue For
                End If
                Dim schema = rd.GetSchemaTable(), rows As New List(Of Object()), cols As New List(Of Col)
                While rd.Read()
                    Dim vals(rd.FieldCount - 1) As Object
                    rd.GetValues(vals) : rows.Add(vals)
                End While
                For i = 0 To rd.FieldCount - 1
                    Dim sr = schema.Rows(i), decl = If(CBool(sr("IsExpression")), "", rd.GetDataTypeName(i)), k = i
                    If decl.ToLowerInvariant() = "integer" AndAlso String.Equals(CStr(sr("BaseTableName")), "Article", StringComparison.OrdinalIgnoreCase) Then decl = "bigint"
                    ' A column with no declared type, such as an expression, takes its type from
                    ' its first non-null value, and is nvarchar when every value is NULL, unlike
                    ' SQL Server, which gives each result column a fixed type from the query.
                    Dim col = ColOf(decl, rows.Select(Function(x) x(k)).FirstOrDefault(Function(x) Not IsNull(x)))
                    col.Name = Left(rd.GetName(i), 128)
                    If sr("IsAutoIncrement") IsNot DBNull.Value AndAlso CBool(sr("IsAutoIncrement")) Then col.Flags = &H19
                    If col.L = 8000 AndAlso rows.Any(Function(x) IsLong(x(k))) Then col.L = &HFFFF  ' (n)varchar(max) for long values
                    cols.Add(col)
                Next
                Dim rs As New W                                                 ' built whole so that an error leaves no half result
                rs.B(&H81) : rs.U16(cols.Count)                                 ' COLMETADATA
                For Each col In cols
                    rs.I32(0) : rs.U16(col.Flags) : TypeInfo(rs, col) : rs.BVar(col.Name)
                Next
                For Each vals In rows
                    rs.B(&HD1)                                                  ' ROW
                    For i = 0 To cols.Count - 1
                        Value(rs, cols(i), vals(i))
                    Next
                Next
                o.Bs(rs.ToArray())
                last = Done(tok, &H11, &HC1, rows.Count)
            End Using
        Next
        If tok = &HFD AndAlso last >= 0 Then o.GetBuffer()(CInt(last)) = o.GetBuffer()(CInt(last)) And &HFE  ' no DONE_MORE on the last
    End Sub

    ''' <summary>Splits a batch into statements and turns SCOPE_IDENTITY() into last_insert_rowid().</summary>
    Shared Function SplitSql(sql As String) As List(Of String)
        Dim res As New List(Of String), sb As New StringBuilder
        For Each m As Match In Regex.Matches(sql, "'(?:[^']|'')*'|""(?:[^""]|"""")*""|\[[^\]]*\]|--[^\n]*|/\*.*?\*/|;|[^'""\[;/-]+|.", RX)
            Dim t = m.Value
            If t = ";" Then
                res.Add(sb.ToString()) : sb.Clear()
            ElseIf t.StartsWith("--") OrElse t.StartsWith("/*") Then
                sb.Append(" "c)
            ElseIf t(0) = "'"c OrElse t(0) = """"c OrElse t(0) = "["c Then
                sb.Append(t)
            Else
                ' SQLite's last_insert_rowid() is per connection and gives 0 before any insert,
                ' unlike SQL Server's SCOPE_IDENTITY(), which is limited to the current scope and
                ' gives NULL when no identity value was inserted there.
                t = Regex.Replace(t, "\bSCOPE_IDENTITY\s*\(\s*\)", "last_insert_rowid()", RX)
                sb.Append(t)
            End If
        Next
        res.Add(sb.ToString())
        Return res.Where(Function(s) s.Trim() <> "").ToList()
    End Function

    Sub Rpc(r As R)
        r.SkipHeaders()
        Dim len = r.U16()
        If len = &HFFFF Then
            Dim id = r.U16()
            procName = If(id = 10, "sp_executesql", "#" & id)
        Else
            procName = r.Str(len).Split("."c).Last().Trim("["c, "]"c)
        End If
        r.U16()                                                                 ' option flags
        Dim ps As New List(Of P)
        While r.Left > 0
            ps.Add(ReadParam(r))
        End While
        cur = New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        If procName.Equals("sp_executesql", StringComparison.OrdinalIgnoreCase) Then
            For Each p In ps.Skip(2)
                cur(p.Name) = p.V
            Next
            ' The parameter definitions sent as the second parameter are skipped, so values keep
            ' the types the client sent, unlike SQL Server, which converts each value to the type
            ' declared for it.
            RunSql(CStr(ps(0).V), cur, &HFF)
        Else
            For Each p In ps                                                    ' lower case names, as in the procedures' SQL
                cur("@" & p.Name.TrimStart("@"c).ToLowerInvariant()) = p.V
            Next
            CallProc(procName.ToLowerInvariant(), cur)
            For Each p In ps
                p.V = cur("@" & p.Name.TrimStart("@"c).ToLowerInvariant())
            Next
        End If
        ' The return status is always 0 here, unlike SQL Server, which sends the value the
        ' procedure returns.
        o.B(&H79) : o.I32(0)                                                    ' RETURNSTATUS 0
        For i = 0 To ps.Count - 1
            If (ps(i).Status And 1) = 0 Then Continue For
            Dim c = ColOf(ps(i))                                                ' RETURNVALUE
            If IsLong(ps(i).V) Then c.L = &HFFFF
            o.B(&HAC) : o.U16(i) : o.BVar(ps(i).Name) : o.B(1) : o.I32(0) : o.U16(0)
            TypeInfo(o, c) : Value(o, c, ps(i).V)
        Next
        Done(&HFE, 0, 0, 0)
    End Sub

    ''' <summary>The product's stored procedures; a holds the parameters by lower-case name with @.</summary>
    Sub CallProc(name As String, a As Dictionary(Of String, Object))
        Select Case name
            Case "countmag"
                a("@count") = Scalar("SELECT COUNT(*) FROM FournMag WHERE type = 2", a)
            Case "getartgeneralinfo"
                Using c = Cmd("SELECT a.id, f.raison_sociale, m.nom, s.nom, k.nom, co.nom, t.nom, l.nom FROM Article a " &
                    "LEFT JOIN Model m ON m.id = a.idMod LEFT JOIN FournMag f ON f.id = m.idFourn " &
                    "LEFT JOIN SousCategorie s ON s.id = m.idSCat LEFT JOIN Categorie k ON k.id = s.idcat " &
                    "LEFT JOIN Couleur co ON co.id = a.idCoul LEFT JOIN Taille t ON t.id = a.idTail " &
                    "LEFT JOIN Taille l ON l.id = a.idLong WHERE a.codeB = @codeean LIMIT 1", a), rd = c.ExecuteReader()
                    If rd.Read() Then
                        Dim names = {"@idart", "@nomfourn", "@nommod", "@nomscat", "@nomcat", "@couleur", "@taille", "@longueur"}
                        For i = 0 To names.Length - 1
                            a(names(i)) = If(rd.IsDBNull(i), Nothing, rd.GetValue(i))
                        Next
                    End If
                End Using
            Case "updateean"
                a("@codeb") = a("@code")                                        ' the value of a duplicate codeB
                Exec("UPDATE Article SET codeB = @code WHERE id = @id", a)
            Case "addarticle"
                a("@code") = a("@idart")
                Dim found = Scalar("SELECT id FROM Article WHERE idMod = @idmod AND idCoul = @idcoul AND idTail = @idtail AND idLong IS @idlong", a)
                If found IsNot Nothing Then
                    a("@found") = found
                    Exec("UPDATE Article SET dernierPA = @dernierpa, pv = @pv, pvs = @pvs, pam = CASE WHEN @pam = -1 THEN pam ELSE @pam END WHERE id = @found", a)
                    a("@id") = 0L
                Else
                    Exec("INSERT INTO Article (code, codeB, idMod, idCoul, idTail, idLong, dernierPA, pv, pvs, pam) VALUES " &
                         "(NULLIF(@idart, 0), NULLIF(@codeb, ''), @idmod, @idcoul, @idtail, @idlong, @dernierpa, @pv, @pvs, NULLIF(@pam, -1))", a)
                    Dim id = Scalar("SELECT last_insert_rowid()", Nothing)
                    a("@code") = If(Convert.ToInt64(If(a("@idart"), 0L)) = 0, id, a("@idart"))
                    Exec("UPDATE Article SET code = id WHERE id = last_insert_rowid() AND code IS NULL", a)  ' the internal code
                    a("@id") = id
                End If
            Case "sp_updatestats"
                Exec("ANALYZE")
            Case Else
                Throw New SqlError(2812, "Could not find stored procedure '" & procName & "'.")
        End Select
    End Sub

    ''' <summary>ERROR token, with SQL Server's number and wording where the product reads them.</summary>
    Sub WriteError(ex As Exception)
        Dim num = 50000, msg = ex.Message
        If TypeOf ex Is SqlError Then
            num = CType(ex, SqlError).Number
        ElseIf TypeOf ex Is SqliteException Then
            Dim m = Regex.Match(msg, "^SQLite Error \d+: '(.*)'\.?$", RX)
            If m.Success Then msg = m.Groups(1).Value
            m = Regex.Match(msg, "^UNIQUE constraint failed: (\w+)\.(.*)$", RX)
            If m.Success Then
                Dim table = m.Groups(1).Value, cols = m.Groups(2).Value.Split(", ").Select(Function(x) x.Substring(x.IndexOf("."c) + 1)).ToArray()
                Dim v As Object = Nothing
                Dim vals = String.Join(", ", cols.Select(Function(x) If(cur IsNot Nothing AndAlso cur.TryGetValue("@" & x, v), If(IsNull(v), "<NULL>", Convert.ToString(v, Inv)), "?")))
                Dim idx As String = Nothing
                Using c = Cmd("SELECT il.name FROM pragma_index_list(@t) il WHERE il.""unique"" AND il.origin <> 'pk' AND " &
                              "lower((SELECT group_concat(ii.name, ', ') FROM pragma_index_info(il.name) ii)) = lower(@c)",
                              New Dictionary(Of String, Object) From {{"@t", table}, {"@c", String.Join(", ", cols)}})
                    idx = CStr(If(c.ExecuteScalar(), Nothing))
                End Using
                If idx Is Nothing Then
                    num = 2627
                    msg = "Violation of PRIMARY KEY constraint 'PK_" & table & "'. Cannot insert duplicate key in object 'dbo." & table & "'. The duplicate key value is (" & vals & ")."
                Else
                    num = 2601
                    msg = "Cannot insert duplicate key row in object 'dbo." & table & "' with unique index '" & idx & "'. The duplicate key value is (" & vals & ")."
                End If
            End If
        End If
        Dim e As New W
        e.I32(num) : e.B(1) : e.B(16)
        e.U16(msg.Length) : e.Bs(Encoding.Unicode.GetBytes(msg))
        e.BVar("SQLSTUB") : e.BVar(Left(procName, 128)) : e.I32(1)
        o.Tok(&HAA, e)
    End Sub

    Shared Function Left(s As String, n As Integer) As String
        Return If(s.Length > n, s.Substring(0, n), s)
    End Function
End Class
