' Stand-in for the ComponentOne data objects (C1.Data), which no package registry serves: a view on
' one table of a C1DataSet, and its rows.

''' <summary>
''' A sorted, filtered view of one table. Sort and RowFilter stay when the table or the data set
''' changes; Find searches on the Sort columns.
''' </summary>
Public Class C1DataView
    Private mDataSet As C1DataSet
    Private mTableName As String
    Private mSort As String = ""
    Private mRowFilter As String = ""
    Private mView As DataView

    Public Property DataSet As C1DataSet
        Get
            Return mDataSet
        End Get
        Set(ByVal value As C1DataSet)
            mDataSet = value
            Reset()
        End Set
    End Property

    Public Property TableName As String
        Get
            Return mTableName
        End Get
        Set(ByVal value As String)
            mTableName = value
            Reset()
        End Set
    End Property

    ''' <summary>A table view of the schema is a table of its data set.</summary>
    Public Property TableViewName As String
        Get
            Return TableName
        End Get
        Set(ByVal value As String)
            TableName = value
        End Set
    End Property

    Public Property Sort As String
        Get
            Return mSort
        End Get
        Set(ByVal value As String)
            mSort = value
            If mView IsNot Nothing Then
                mView.Sort = value
            End If
        End Set
    End Property

    Public Property RowFilter As String
        Get
            Return mRowFilter
        End Get
        Set(ByVal value As String)
            mRowFilter = value
            If mView IsNot Nothing Then
                mView.RowFilter = value
            End If
        End Set
    End Property

    Private Sub Reset()
        mView = Nothing
        If mDataSet IsNot Nothing AndAlso mTableName IsNot Nothing AndAlso mDataSet.Data.Tables.Contains(mTableName) Then
            mView = New DataView(mDataSet.Data.Tables(mTableName), mRowFilter, mSort, DataViewRowState.CurrentRows)
        End If
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return If(mView Is Nothing, 0, mView.Count)
        End Get
    End Property

    Default Public ReadOnly Property Item(ByVal index As Integer) As C1DataRow
        Get
            Return New C1DataRow(mView(index).Row)
        End Get
    End Property

    Public Function Find(ByVal ParamArray keys() As Object) As Integer
        Return mView.Find(keys)
    End Function

    ''' <summary>The new row has a temporary negative id until Update gives it the database's.</summary>
    Public Function AddNew() As C1DataRow
        Dim row As DataRow = mView.Table.NewRow()
        Dim identity As String = CStr(mView.Table.ExtendedProperties("Identity"))
        If identity IsNot Nothing Then
            row(identity) = mDataSet.NextTempId()
        End If
        Return New C1DataRow(row)
    End Function
End Class

Public Class C1DataRow
    Private ReadOnly mRow As DataRow

    Friend Sub New(ByVal row As DataRow)
        mRow = row
    End Sub

    Default Public Property Item(ByVal column As String) As Object
        Get
            Return mRow(column)
        End Get
        Set(ByVal value As Object)
            mRow(column) = value
        End Set
    End Property

    ''' <summary>A new row joins its table here, where its constraints are checked.</summary>
    Public Sub EndEdit()
        If mRow.RowState = DataRowState.Detached Then
            mRow.Table.Rows.Add(mRow)
        Else
            mRow.EndEdit()
        End If
    End Sub

    ''' <summary>A new row that never joined its table is dropped.</summary>
    Public Sub Delete()
        If mRow.RowState <> DataRowState.Detached Then
            mRow.Delete()
        End If
    End Sub
End Class
