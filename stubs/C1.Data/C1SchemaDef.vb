' Stand-in for the ComponentOne data objects (C1.Data), which no package registry serves: the
' schema component of a form, read from the form's resources.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Resources

Public Enum DataObjectsAssemblyFlags
    None = 0
End Enum

Public Class C1SchemaDef
    Inherits Component
    Implements ISupportInitialize

    Private mSerializedSchemaXML As String

    ''' <summary>Raised once the schema is made, at the end of the form's initialisation.</summary>
    Public Event CreateSchema As EventHandler

    Public Property DataObjectsAssemblyFlags As DataObjectsAssemblyFlags
    Public Property DummyImage As Bitmap
    Public Property SerializedDesignTimeOptionsXML As String
    Public ReadOnly Property Schema As SchemaObjects.Schema

    Public Property SerializedSchemaXML As String
        Get
            Return mSerializedSchemaXML
        End Get
        Set(ByVal value As String)
            mSerializedSchemaXML = value
            _Schema = New SchemaObjects.Schema(value)
        End Set
    End Property

    Public Function GetSchemaFromResources(ByVal resources As ResourceManager, ByVal name As String, ByVal owner As Object) As String
        Return resources.GetString(name & ".SerializedSchemaXML")
    End Function

    Public Function GetDesignTimeOptionsFromResources(ByVal resources As ResourceManager, ByVal name As String, ByVal owner As Object) As String
        Return resources.GetString(name & ".SerializedDesignTimeOptionsXML")
    End Function

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
        If Schema IsNot Nothing Then
            RaiseEvent CreateSchema(Me, EventArgs.Empty)
        End If
    End Sub
End Class
