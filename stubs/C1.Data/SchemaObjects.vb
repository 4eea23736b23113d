' Stand-in for the ComponentOne data objects (C1.Data), which no package registry serves: the schema
' and its connection, doing their work on ADO.NET and System.Data.SqlClient.
Imports System.Data.SqlClient
Imports System.Xml.Linq

Namespace SchemaObjects

    ''' <summary>
    ''' The schema's connection to the database, with at most one open transaction. Open opens the
    ''' connection only when it is not open yet; a new connection string closes the old connection.
    ''' </summary>
    Public Class Connection
        Private mConnectionString As String = ""
        Private mConnection As SqlConnection
        Private mTransaction As SqlTransaction

        Public Property ConnectionString As String
            Get
                Return mConnectionString
            End Get
            Set(ByVal value As String)
                If value = mConnectionString Then
                    Return
                End If
                If mConnection IsNot Nothing Then
                    mConnection.Dispose()
                    mConnection = Nothing
                    mTransaction = Nothing
                End If
                mConnectionString = value
            End Set
        End Property

        Public ReadOnly Property DbConnection As SqlConnection
            Get
                Return mConnection
            End Get
        End Property

        Public ReadOnly Property DbTransaction As SqlTransaction
            Get
                Return mTransaction
            End Get
        End Property

        Public Sub Open()
            If mConnection Is Nothing Then
                mConnection = New SqlConnection(mConnectionString)
            End If
            If mConnection.State <> ConnectionState.Open Then
                mConnection.Open()
            End If
        End Sub

        Public Sub BeginTransaction()
            mTransaction = mConnection.BeginTransaction()
        End Sub

        Public Sub CommitTransaction()
            mTransaction.Commit()
            mTransaction = Nothing
        End Sub

        ''' <summary>With no open transaction there is nothing to roll back.</summary>
        Public Sub RollbackTransaction()
            If mTransaction IsNot Nothing Then
                mTransaction.Rollback()
                mTransaction = Nothing
            End If
        End Sub
    End Class

    ''' <summary>
    ''' The schema read from its XML: one connection, and the data set definitions, each a list of
    ''' tables (with the database table they read when it has another name, the identity column or
    ''' key, a unique column) and of the relations that carry a new parent's id to its children.
    ''' </summary>
    Public Class Schema
        Public ReadOnly Property Connections As New List(Of Connection) From {New Connection}
        Friend ReadOnly Property Definition As XElement

        Friend Sub New(ByVal xml As String)
            Definition = XElement.Parse(xml)
        End Sub
    End Class

End Namespace
