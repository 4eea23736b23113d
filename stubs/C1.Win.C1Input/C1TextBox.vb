' Stand-in for the ComponentOne input controls (C1.Win.C1Input), which no package registry serves.
' It holds only what the designer files and the code of ImportProduit use: a TextBox whose Value
' follows DataType, and the properties InitializeComponent sets.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Windows.Forms

Public Enum FormatTypeEnum
    CustomFormat = 1
End Enum

<Flags()> Public Enum NumericInputKeyFlags
    None = 0
End Enum

<Flags()> Public Enum DropDownControlButtonFlags
    None = 0
End Enum

<Flags()> Public Enum PostValidationInheritFlags
    None = 0
End Enum

Public Class ErrorInfo
    Public Property ErrorMessage As String
    Public Property ErrorMessageCaption As String
    ''' <summary>The value that Value gives when the text does not convert to DataType.</summary>
    Public Property ValueOnError As Object
End Class

Public Class ValueInterval
    Public ReadOnly Property Minimum As Object
    Public ReadOnly Property Maximum As Object
    Public ReadOnly Property IncludeMinimum As Boolean
    Public ReadOnly Property IncludeMaximum As Boolean

    Public Sub New(ByVal min As Object, ByVal max As Object, ByVal includeMin As Boolean, ByVal includeMax As Boolean)
        Minimum = min
        Maximum = max
        IncludeMinimum = includeMin
        IncludeMaximum = includeMax
    End Sub
End Class

Public Class PostValidation
    Public Property ErrorMessage As String
    Public Property Inherit As PostValidationInheritFlags
    Public ReadOnly Property Intervals As New List(Of ValueInterval)
End Class

''' <summary>
''' A TextBox with a typed Value: the text converted to DataType, DBNull.Value when the text is
''' empty. Setting Value sets the text, and ValueChanged follows the text, so that a data binding on
''' "Value" works both ways.
''' </summary>
Public Class C1TextBox
    Inherits TextBox
    Implements ISupportInitialize

    Public Event ValueChanged As EventHandler

    Public Property DataType As Type = GetType(String)
    Public Property DateTimeInput As Boolean = True
    Public Property FormatType As FormatTypeEnum
    Public Property CustomFormat As String = ""
    Public Property NumericInputKeys As NumericInputKeyFlags
    Public Property EditMask As String = ""
    Public Property VisibleButtons As DropDownControlButtonFlags
    Public ReadOnly Property ErrorInfo As New ErrorInfo
    Public ReadOnly Property PostValidation As New PostValidation

    <Bindable(True)> Public Property Value As Object
        Get
            If Text.Length = 0 Then
                Return DBNull.Value
            End If
            Try
                Return ToDataType(Text)
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                Return If(ErrorInfo.ValueOnError, DBNull.Value)
            End Try
        End Get
        Set(ByVal value As Object)
            If value Is Nothing OrElse value Is DBNull.Value OrElse value.Equals("") Then
                Text = ""
                Return
            End If
            Dim typed As Object = ToDataType(value)
            If FormatType = FormatTypeEnum.CustomFormat AndAlso CustomFormat.Length <> 0 AndAlso TypeOf typed Is IFormattable Then
                Text = CType(typed, IFormattable).ToString(CustomFormat, CultureInfo.CurrentCulture)
            Else
                Text = Convert.ToString(typed, CultureInfo.CurrentCulture)
            End If
        End Set
    End Property

    Private Function ToDataType(ByVal v As Object) As Object
        If TypeOf v Is String AndAlso (DataType.IsPrimitive OrElse DataType Is GetType(Decimal)) AndAlso DataType IsNot GetType(Boolean) Then
            v = Decimal.Parse(CStr(v), NumberStyles.Any, CultureInfo.CurrentCulture)
        End If
        Return Convert.ChangeType(v, DataType, CultureInfo.CurrentCulture)
    End Function

    Public Sub New()
        AddHandler DataBindings.CollectionChanged, Sub(sender, e) If e.Action = CollectionChangeAction.Add Then AddHandler CType(e.Element, Binding).Parse, AddressOf ParseValue
    End Sub

    ''' <summary>
    ''' An empty box, or a text that does not convert, gives DBNull: the binding hands Nothing to a
    ''' data source of a reference type and leaves one of a value type as it is, instead of failing.
    ''' </summary>
    Private Sub ParseValue(ByVal sender As Object, ByVal e As ConvertEventArgs)
        If e.Value Is DBNull.Value Then
            Dim b As Binding = CType(sender, Binding)
            e.Value = If(e.DesiredType.IsValueType, TypeDescriptor.GetProperties(b.DataSource)(b.BindingMemberInfo.BindingField).GetValue(b.DataSource), Nothing)
        End If
    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
        MyBase.OnTextChanged(e)
        RaiseEvent ValueChanged(Me, EventArgs.Empty)
    End Sub

    Public Sub BeginInit() Implements ISupportInitialize.BeginInit
    End Sub

    Public Sub EndInit() Implements ISupportInitialize.EndInit
    End Sub
End Class

''' <summary>A C1TextBox for numbers: its DataType is Decimal unless the designer sets another.</summary>
Public Class C1NumericEdit
    Inherits C1TextBox

    Public Sub New()
        DataType = GetType(Decimal)
    End Sub
End Class
