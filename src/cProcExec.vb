' Wraps one SqlCommand set up to call a stored procedure by name, either on a connection the
' object opens itself from a connection string or on a caller's connection and transaction.
' Callers add parameters, run Exec or ExecReader, then read output values through typed getters
' that turn DBNull into defaults. WriteProcValues and ReadProcValues store one call as a
' separator-delimited text line and load it back into the parameter collection by position, so the
' same parameters must be added in the same order before reading. Dispose closes only a connection
' this object opened.
Imports System.Data.SqlClient

Public Class cProcExec
    Implements IDisposable

    ' Attributs
    Private disposed As Boolean = False
    Private procName As String
    Private displayError As Boolean = True

    ' Connection a la base de donnée
    Private cx As SqlConnection = Nothing
    Private sqlCommand As SqlCommand = Nothing
    ''' <summary>
    ''' Values are joined and split on this character, so a value containing it would shift every
    ''' later field when the line is read back.
    ''' </summary>
    Private procParamSep As Char = Chr(166) ' Using ¦

#Region "Constructeur et disposeur"
    ''' <summary>
    ''' The disposed flag makes every call after the first do nothing.
    ''' </summary>
    Public Shadows Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' The connection opens at once, so a bad connection string or unreachable server throws here
    ''' rather than at Exec. No transaction is used.
    ''' </summary>
    Public Sub New(ByVal cxStr As String, ByVal storedProcName As String)
        cx = New SqlConnection(cxStr)
        cx.Open()
        InitCommand(storedProcName, cx, Nothing)
    End Sub

    ''' <summary>
    ''' cx stays Nothing, so Dispose leaves this connection open for the caller to manage.
    ''' </summary>
    Public Sub New(ByVal storedProcName As String, currentConnection As SqlConnection, currentTransaction As SqlTransaction)
        InitCommand(storedProcName, currentConnection, currentTransaction)
    End Sub

    Private Sub InitCommand(ByVal storedProcName As String, currentConnection As SqlConnection, currentTransaction As SqlTransaction)
        procName = storedProcName
        sqlCommand = New SqlCommand
        sqlCommand.CommandType = CommandType.StoredProcedure
        sqlCommand.CommandText = procName
        ' 30 seconds until SetExecutionTimeout changes it.
        sqlCommand.CommandTimeout = 30
        sqlCommand.Connection = currentConnection
        sqlCommand.Transaction = currentTransaction
    End Sub

    Protected Overridable Shadows Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposed Then
            If Not cx Is Nothing Then
                If cx.State = ConnectionState.Open Then
                    cx.Close()
                    cx.Dispose()
                    cx = Nothing
                End If
            End If

            ' The command is disposed whichever constructor built it.
            sqlCommand.Dispose()
            sqlCommand = Nothing
        End If
        Me.disposed = True
    End Sub
#End Region

#Region "Proprietes"
    Public Sub NoErrorDisplay()
        displayError = False
    End Sub

    Public Sub SetExecutionTimeout(ByVal timeout As Integer)
        sqlCommand.CommandTimeout = timeout
    End Sub
#End Region

#Region "Methode de gestion de paramètres"
    Public Sub AddParam(ByVal paramName As String, ByVal paramVal As Object, Optional ByVal direction As ParameterDirection = ParameterDirection.Input)
        ' Callers pass names without the @ prefix. The SQL type is inferred from the value's
        ' runtime type.
        Dim param As New SqlParameter("@" & paramName, paramVal)
        param.Direction = direction
        ' Decimal values are sent with precision 19 and scale 2.
        If paramVal.GetType Is GetType(Decimal) Then
            param.Scale = 2
            param.Precision = 19
        End If
        sqlCommand.Parameters.Add(param)
    End Sub

    Public Sub ChangeParamValue(ByVal paramName As String, ByVal paramVal As Object, Optional ByVal createIfNotFound As Boolean = False)
        ' Looks up a parameter added earlier by its @-prefixed name and replaces only its value.
        sqlCommand.Parameters("@" & paramName).Value = paramVal
    End Sub

    'Utilisé seulement pour les varchar et char de std db
    Public Sub AddParam(ByVal paramName As String, ByVal paramVal As String, ByVal size As Integer, ByVal direction As ParameterDirection)
        ' The explicit size tells the provider how many characters a VarChar output parameter may
        ' return.
        Dim param As New SqlParameter("@" & paramName, SqlDbType.VarChar, size)
        param.Direction = direction
        param.Value = paramVal
        sqlCommand.Parameters.Add(param)
    End Sub

    Public Function GetParamValue(ByVal paramName As String) As Object
        Return sqlCommand.Parameters("@" & paramName).Value
    End Function

    ''' <summary>
    ''' A DBNull output reads as 0.
    ''' </summary>
    Public Function GetIntParamValue(ByVal paramName As String) As Integer
        Dim ValInt As Object = GetParamValue(paramName)
        If ValInt Is DBNull.Value Then
            Return 0
        Else
            Return CType(ValInt, Integer)
        End If
    End Function
    ''' <summary>
    ''' DBNull gives Nothing by default, or an empty string when allowNULL is False.
    ''' </summary>
    Public Function GetStrParamValue(ByVal paramName As String, Optional ByVal allowNULL As Boolean = True) As String
        Dim ValStr As Object = GetParamValue(paramName)
        If ValStr Is DBNull.Value Then
            If allowNULL Then
                Return Nothing
            Else
                Return ""
            End If
        Else
            Return CType(ValStr, String)
        End If
    End Function
    Public Function GetDblParamValue(ByVal paramName As String) As Double
        Dim ValDbl As Object = GetParamValue(paramName)
        If ValDbl Is DBNull.Value Then
            ' Nothing converts to 0 for a Double, so a DBNull output reads as 0 and can't be told
            ' apart from a real zero.
            Return Nothing
        Else
            Return CType(ValDbl, Double)
        End If
    End Function

    Public Function GetLongParamValue(ByVal paramName As String) As Long
        Dim ValLng As Object = GetParamValue(paramName)
        If ValLng Is DBNull.Value Then
            ' As with the Double getter, DBNull becomes 0.
            Return Nothing
        Else
            Return CType(ValLng, Long)
        End If
    End Function

    ''' <summary>
    ''' Lets the same command be reused for another call with a new parameter set.
    ''' </summary>
    Public Sub ClearParam()
        sqlCommand.Parameters.Clear()
    End Sub
#End Region

#Region "Execution de la proc"
    Public Function Exec() As Boolean

        ' Always returns True when it returns. A failure surfaces as the SqlException thrown here.
        sqlCommand.ExecuteNonQuery()

        Return True

    End Function

    'Executer pour remplir une datagrid par exemple
    Public Function ExecReader() As SqlDataReader
        ' The reader needs the connection to stay open, so the object must not be disposed until
        ' reading is finished.
        Return sqlCommand.ExecuteReader
    End Function

#End Region

#Region "Dans un stream"

    Public Sub WriteProcValues(ByVal sw As IO.StreamWriter)
        Dim param As SqlParameter

        ' Line format: procedure name, then each parameter value in collection order, each
        ' followed by the separator. DBNull or no value is written as the marker "{System.DBNull}".
        Dim writeStr As String = sqlCommand.CommandText & procParamSep

        'ok let's go 
        For Each param In sqlCommand.Parameters
            If param.Value Is DBNull.Value OrElse param.Value Is Nothing Then
                writeStr = writeStr & "{System.DBNull}" & procParamSep
            Else
                writeStr = writeStr & param.Value.ToString & procParamSep
            End If
        Next

        ' One line per call, ending with a trailing separator.
        sw.WriteLine(writeStr)
    End Sub

    Public Function ReadProcValues(ByVal paramStr As String) As Boolean
        ' For example, "proc¦5¦abc¦" splits into four entries: the name, two values, and an empty
        ' string after the trailing separator.
        Dim strArray() As String = paramStr.Split(procParamSep)
        Dim index As Integer

        ' The stored procedure name must match exactly, or nothing is loaded.
        If strArray(0) <> sqlCommand.CommandText Then
            Return False
        End If

        'on doit avoir exactement le même nombre de param
        If strArray.Length - 2 <> sqlCommand.Parameters.Count Then
            Return False
        End If

        ' Values are assigned by position, so the parameter order must match the order used by
        ' WriteProcValues.
        For index = 0 To sqlCommand.Parameters.Count - 1
            If strArray(index + 1) = "{System.DBNull}" Then
                sqlCommand.Parameters(index).Value = DBNull.Value
            Else
                ' Each text value is converted according to the parameter's DbType. A Decimal
                ' parameter receives a Double value. A type not listed here keeps its previous
                ' value.
                Select Case sqlCommand.Parameters(index).DbType
                    Case DbType.String, DbType.AnsiString
                        sqlCommand.Parameters(index).Value = strArray(index + 1)
                    Case DbType.Boolean
                        sqlCommand.Parameters(index).Value = CBool(strArray(index + 1))
                    Case DbType.Int16, DbType.Int32, DbType.Byte
                        sqlCommand.Parameters(index).Value = CInt(strArray(index + 1))
                    Case DbType.Int64
                        sqlCommand.Parameters(index).Value = CLng(strArray(index + 1))
                    Case DbType.Double, DbType.Decimal
                        sqlCommand.Parameters(index).Value = CDbl(strArray(index + 1))
                    Case DbType.DateTime
                        sqlCommand.Parameters(index).Value = CDate(strArray(index + 1))
                End Select
            End If
        Next

        Return True
    End Function

#End Region

End Class
