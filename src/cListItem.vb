''' <summary>
''' Two small holder classes pair a display text with an identifier, an Integer in cListItem and a
''' String in cListItemStr. ToString returns only the text, so anything that formats the object
''' shows the text while the identifier travels with it.
''' </summary>
Public Class cListItem
    Dim mValue As String
    Dim mID As Integer

    Public Sub New(ByVal value As String, ByVal ID As Integer)
        mValue = value
        mID = ID
    End Sub

    ''' <summary>
    ''' The ID is left at Integer's default of 0 here.
    ''' </summary>
    Public Sub New()
        mValue = ""
    End Sub

    Public Property ID() As Integer
        Get
            Return mID
        End Get
        Set(ByVal value As Integer)
            mID = value
        End Set
    End Property

    Public Property Value() As String
        Get
            Return mValue
        End Get
        Set(ByVal value As String)
            mValue = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return mValue
    End Function
End Class

Public Class cListItemStr
    Dim mValue As String
    Dim mID As String

    Public Sub New(ByVal value As String, ByVal ID As String)
        mValue = value
        mID = ID
    End Sub

    ''' <summary>
    ''' Unlike cListItem, both fields start as empty strings, so neither property returns Nothing
    ''' after this constructor.
    ''' </summary>
    Public Sub New()
        mValue = ""
        mID = ""
    End Sub

    Public Property ID() As String
        Get
            Return mID
        End Get
        Set(ByVal value As String)
            mID = value
        End Set
    End Property

    Public Property Value() As String
        Get
            Return mValue
        End Get
        Set(ByVal value As String)
            mValue = value
        End Set
    End Property

    Public Overrides Function ToString() As String
        Return mValue
    End Function
End Class
