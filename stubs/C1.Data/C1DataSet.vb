' Stand-in for the ComponentOne data objects (C1.Data), which no package registry serves: a data set
' of the schema, filled from and written back to the database through ADO.NET.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Globalization
Imports System.Windows.Forms
Imports System.Xml.Linq

''' <summary>
''' Turns the DataSetDef of the schema XML into an ADO.NET DataSet the first time Data is read. Each
''' Table element's columns attribute gives space-separated name:Type pairs resolved as System
''' types, so "Id:Int32" gives an Int32 column Id. FilterCondition and FillEventArgs carry the
''' conditions that BeforeFill handlers add; each is matched to its table by name, ignoring case.
''' Relations are kept only as parent and child column pairs, which Update reads to move a new
''' identity onto the added children. NextTempId counts down from -1, and Clear restarts it at zero.
''' Every command goes through the schema's first connection.
''' </summary>
Public Class FilterCondition
    Public ReadOnly Property DataSet As C1DataSet
    Public ReadOnly Property TableName As String
    Public ReadOnly Property Condition As String

    Public Sub New(ByVal dataSet As C1DataSet, ByVal tableName As String, ByVal condition As String)
        Me.DataSet = dataSet
        Me.TableName = tableName
        Me.Condition = condition
    End Sub
End Class

Public Class FillEventArgs
    Inherits EventArgs
    Public ReadOnly Property Filter As New List(Of FilterCondition)
End Class

''' <summary>
''' The tables of one DataSetDef of the schema. Fill selects each table with the conditions that
''' BeforeFill gives as its WHERE clause; Update writes the deleted and added rows back, reads a new
''' row's identity and gives it to the children added with its temporary id. Both run on the
''' schema's connection, inside its transaction when one is open.
''' </summary>
Public Class C1DataSet
    Inherits Component
    Implements ISupportInitialize

    Private mData As DataSet
    Private ReadOnly mRelations As New List(Of DataColumn())
    Private mTempId As Integer

    Public Event BeforeFill(ByVal sender As Object, ByVal e As FillEventArgs)

    Public Property BindingContextCtrl As Control
    Public Property CaseSensitive As Boolean
    Public Property DataLibrary As String
    Public Property DataLibraryUrl As String
    Public Property DataSetDef As String
    Public Property EnforceConstraints As Boolean = True
    Public Property FillOnRequest As Boolean
    Public Property Locale As CultureInfo = CultureInfo.CurrentCulture
    Public Property Name As String
    Public Property SchemaClassName As String
    Public Property SchemaDef As C1SchemaDef

    Friend ReadOnly Property Data As DataSet
        Get
            If mData Is Nothing Then
                Build()
            End If
            Return mData
        End Get
    End Property

    Private Sub Build()
        Dim def As XElement = SchemaDef.Schema.Definition.Elements("DataSetDef").First(Function(d) d.@name = DataSetDef)
        mData = New DataSet(DataSetDef) With {.CaseSensitive = CaseSensitive, .Locale = Locale}
        For Each t As XElement In def.Elements("Table")
            Dim table As DataTable = mData.Tables.Add(t.@name)
            For Each column As String In t.@columns.Split(" "c)
                Dim parts() As String = column.Split(":"c)
                table.Columns.Add(parts(0), Type.GetType("System." & parts(1)))
            Next
            table.ExtendedProperties("Source") = If(t.@source, t.@name)
            table.ExtendedProperties("Identity") = t.@identity
            table.ExtendedProperties("Key") = If(t.@identity, t.@key)
            If t.@unique IsNot Nothing Then
                table.Constraints.Add(New UniqueConstraint(table.Columns(t.@unique)))
            End If
        Next
        For Each r As XElement In def.Elements("Relation")
            mRelations.Add({ColumnOf(r.@parent), ColumnOf(r.@child)})
        Next
        mData.EnforceConstraints = EnforceConstraints
    End Sub

    Private Function ColumnOf(ByVal tableDotColumn As String) As DataColumn
        Dim parts() As String = tableDotColumn.Split("."c)
        Return mData.Tables(parts(0)).Columns(parts(1))
    End Function

    Friend Function NextTempId() As Integer
        mTempId -= 1
        Return mTempId
    End Function

    Private Function NewCommand(ByVal sql As String) As SqlCommand
        Dim cx As SchemaObjects.Connection = SchemaDef.Schema.Connections(0)
        Return New SqlCommand(sql, cx.DbConnection, cx.DbTransaction)
    End Function

    Public Sub Fill()
        Fill(True)
    End Sub

    ''' <summary>With clear True, the tables are emptied before they are filled.</summary>
    Public Sub Fill(ByVal clear As Boolean)
        Dim e As New FillEventArgs
        RaiseEvent BeforeFill(Me, e)
        For Each table As DataTable In Data.Tables
            If clear Then
                table.Clear()
            End If
            Dim columns As IEnumerable(Of String) = table.Columns.Cast(Of DataColumn).Select(Function(c) "[" & c.ColumnName & "]")
            Dim sql As String = "SELECT " & String.Join(", ", columns) & " FROM [" & CStr(table.ExtendedProperties("Source")) & "]"
            Dim conditions As String() = e.Filter.Where(Function(f) String.Equals(f.TableName, table.TableName, StringComparison.OrdinalIgnoreCase)).Select(Function(f) "(" & f.Condition & ")").ToArray()
            If conditions.Length <> 0 Then
                sql &= " WHERE " & String.Join(" AND ", conditions)
            End If
            Using adapter As New SqlDataAdapter(NewCommand(sql))
                adapter.Fill(table)
            End Using
        Next
    End Sub

    Public Sub Update()
        ' Children are deleted before their parents, and parents added before their children.
        For i As Integer = Data.Tables.Count - 1 To 0 Step -1
            Dim table As DataTable = Data.Tables(i)
            Dim keys() As String = CStr(table.ExtendedProperties("Key")).Split(","c)
            For Each row As DataRow In table.Select("", "", DataViewRowState.Deleted)
                Using cmd As SqlCommand = NewCommand("DELETE FROM [" & CStr(table.ExtendedProperties("Source")) & "] WHERE " & String.Join(" AND ", keys.Select(Function(k, n) "[" & k & "] = @p" & n)))
                    For n As Integer = 0 To keys.Length - 1
                        cmd.Parameters.AddWithValue("@p" & n, row(keys(n), DataRowVersion.Original))
                    Next
                    cmd.ExecuteNonQuery()
                End Using
                row.AcceptChanges()
            Next
        Next
        For Each table As DataTable In Data.Tables
            Dim identity As String = CStr(table.ExtendedProperties("Identity"))
            Dim columns As DataColumn() = table.Columns.Cast(Of DataColumn).Where(Function(c) c.ColumnName <> identity).ToArray()
            Dim sql As String = "INSERT INTO [" & CStr(table.ExtendedProperties("Source")) & "] (" & String.Join(", ", columns.Select(Function(c) "[" & c.ColumnName & "]")) &
                ") VALUES (" & String.Join(", ", columns.Select(Function(c, n) "@p" & n)) & ")"
            If identity IsNot Nothing Then
                sql &= "; SELECT SCOPE_IDENTITY()"
            End If
            For Each row As DataRow In table.Select("", "", DataViewRowState.Added)
                Using cmd As SqlCommand = NewCommand(sql)
                    For n As Integer = 0 To columns.Length - 1
                        cmd.Parameters.AddWithValue("@p" & n, row(columns(n)))
                    Next
                    If identity Is Nothing Then
                        cmd.ExecuteNonQuery()
                    Else
                        Dim oldId As Object = row(identity)
                        Dim newId As Object = Convert.ChangeType(cmd.ExecuteScalar(), table.Columns(identity).DataType)
                        row(identity) = newId
                        For Each relation As DataColumn() In mRelations.Where(Function(r) r(0) Is table.Columns(identity))
                            For Each child As DataRow In relation(1).Table.Select("", "", DataViewRowState.Added)
                                If Object.Equals(child(relation(1)), oldId) Then
                                    child(relation(1)) = newId
                                End If
                            Next
                        Next
                    End If
                End Using
                row.AcceptChanges()
            Next
        Next
    End Sub

    Public Sub Clear()
        If mData IsNot Nothing Then
            mData.Clear()
        End If
        mTempId = 0
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
End Class
