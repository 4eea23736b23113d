''' <summary>
''' A user control that lets the user choose how amounts are rounded (step, direction and, for one
''' mode, a fixed last digit) and applies that rounding to values. InitControl must run first to
''' fill the two combo boxes; the type, sens and unite properties then read the current choices
''' back. ComputeValue passes those choices to ComputeArrondiValue, which can also be called
''' directly with explicit settings. Picking a type enables or disables the direction combo and the
''' digit box, and each of the three inputs re-raises its change as a public event.
''' </summary>
Public Class ucArrondi

    ''' <summary>
    ''' The change handler checks combo indices 0 and 4, which match None and Unite only because
    ''' InitControl adds the items in this enum order.
    ''' </summary>
    Public Enum TypeArrondi As Integer
        None = 0
        Dixieme = 1
        Demi = 2
        Euro = 3
        Unite = 4
        EuroZeroCinq = 5
    End Enum

    Public Enum SensArrondi As Integer
        Proche = 0
        Inferieur = 1
        Superieur = 2
    End Enum

    ''' <summary>
    ''' The type and sens getters cast SelectedValue straight back to these enums, so the items' ID
    ''' values must stay enum values.
    ''' </summary>
    Public Sub InitControl()
        Dim aType As New ArrayList
        Dim aSens As New ArrayList

        With aType
            .Add(New cListItem("Aucun arrondi", TypeArrondi.None))
            .Add(New cListItem("Au 10em d'euro", TypeArrondi.Dixieme))
            .Add(New cListItem("Au 1/2 euro", TypeArrondi.Demi))
            .Add(New cListItem("A l'euro", TypeArrondi.Euro))
            .Add(New cListItem("Unité d'euro fixe", TypeArrondi.Unite))
            .Add(New cListItem("A 0 ou 5 Euros", TypeArrondi.EuroZeroCinq))
        End With
        With cbType
            .DisplayMember = "Value"
            .ValueMember = "ID"
            .DataSource = aType
        End With
        With aSens
            .Add(New cListItem("Le plus proche", SensArrondi.Proche))
            .Add(New cListItem("Inférieur", SensArrondi.Inferieur))
            .Add(New cListItem("Supérieur", SensArrondi.Superieur))
        End With
        With cbSens
            .DisplayMember = "Value"
            .ValueMember = "ID"
            .DataSource = aSens
        End With
    End Sub

    ''' <summary>
    ''' Reads the current selections, so an empty digit box counts as 0.
    ''' </summary>
    Public Function ComputeValue(ByVal val As Double) As Double
        Return ComputeArrondiValue(val, [type], sens, unite)
    End Function

    ''' <summary>
    ''' An unmatched type or direction ends without a Return and yields 0. The Round calls use the
    ''' default midpoint rule, so a value exactly halfway goes to the even neighbour: 2.5 gives 2,
    ''' 3.5 gives 4.
    ''' </summary>
    Public Function ComputeArrondiValue(ByVal val As Double, ByVal _type As TypeArrondi, ByVal _sens As SensArrondi, ByVal _unite As Integer) As Double
        Dim dec As Double
        ' The amount is taken to 15 significant digits first, so that a product such as 0.8 * 1.5,
        ' which comes out just above 1.2, is rounded as the 1.2 it stands for.
        val = CDec(val)
        Select Case _type
            Case TypeArrondi.None
                Return Math.Round(val, 2)
            Case TypeArrondi.Demi
                Select Case _sens
                    Case SensArrondi.Proche
                        ' dec is the fractional part in hundredths: 3.20 gives 20 and returns 3,
                        ' 3.30 returns 3.5, and 3.80 returns 4. A quarter (25) or three quarters
                        ' (75) goes to the whole euro.
                        dec = Math.Round((val Mod 1) * 100)
                        If dec <= 25 Then
                            Return Math.Floor(val)
                        ElseIf dec >= 75 Then
                            Return Math.Ceiling(val)
                        Else
                            Return Math.Floor(val) + 0.5
                        End If
                    Case SensArrondi.Inferieur
                        ' Truncates the hundredths, so 3.49 returns 3 while 3.50 and 3.99 both
                        ' return 3.5.
                        dec = Math.Floor((val Mod 1) * 100)
                        If dec < 50 Then
                            Return Math.Floor(val)
                        Else
                            Return Math.Floor(val) + 0.5
                        End If
                    Case SensArrondi.Superieur
                        ' Ceiling makes any fraction, even 3.001 (dec 1), count: 3.00 stays 3,
                        ' 3.001 to 3.50 give 3.5, and 3.51 gives 4.
                        dec = Math.Ceiling((val Mod 1) * 100)
                        If dec = 0 Then
                            Return Math.Floor(val)
                        ElseIf dec <= 50 Then
                            Return Math.Floor(val) + 0.5
                        Else
                            Return Math.Floor(val) + 1
                        End If
                End Select
            Case TypeArrondi.Dixieme
                Select Case _sens
                    Case SensArrondi.Proche
                        Return Math.Round(val, 1)
                    Case SensArrondi.Inferieur
                        ' Scales to tenths before flooring, so 2.34 becomes 23.4, then 23, then
                        ' 2.3.
                        Return Math.Floor(val * 10) / 10
                    Case SensArrondi.Superieur
                        Return Math.Ceiling(val * 10) / 10
                End Select
            Case TypeArrondi.Euro
                Select Case _sens
                    Case SensArrondi.Proche
                        Return Math.Round(val, 0)
                    Case SensArrondi.Inferieur
                        Return Math.Floor(val)
                    Case SensArrondi.Superieur
                        Return Math.Ceiling(val)
                End Select
            Case TypeArrondi.Unite
                Select Case _sens
                    Case SensArrondi.Proche
                        ' Rounds to the nearest value whose units digit is _unite, counting in
                        ' tens from it: with _unite 9 and 143, (143-9)/10 = 13.4 rounds to 13,
                        ' giving 139.
                        Return Math.Round((val - _unite) / 10, 0) * 10 + _unite
                    Case SensArrondi.Inferieur
                        Return Math.Floor((val - _unite) / 10) * 10 + _unite
                    Case SensArrondi.Superieur
                        ' Same example going up: Ceiling(13.4) = 14 gives 149.
                        Return Math.Ceiling((val - _unite) / 10) * 10 + _unite
                End Select
            Case TypeArrondi.EuroZeroCinq
                Select Case _sens
                    Case SensArrondi.Proche
                        ' dec keeps the fraction: 12.4 leaves 2.4 and returns 10, 13 returns 15,
                        ' and 17.5 returns 20.
                        dec = val Mod 10
                        If dec <= 2.5 Then
                            Return Math.Floor(val / 10) * 10
                        ElseIf dec >= 7.5 Then
                            Return Math.Ceiling(val / 10) * 10
                        Else
                            Return Math.Floor(val / 10) * 10 + 5
                        End If
                    Case SensArrondi.Inferieur
                        ' 14.9 gives dec 4 and returns 10, while 15 returns 15.
                        dec = Math.Floor(val Mod 10)
                        If dec < 5 Then
                            Return Math.Floor(val / 10) * 10
                        Else
                            Return Math.Floor(val / 10) * 10 + 5
                        End If
                    Case SensArrondi.Superieur
                        ' Any amount above a multiple of ten moves up: 10.2 gives dec 1 and
                        ' returns 15, 15.1 gives 6 and returns 20, and 20 stays 20.
                        dec = Math.Ceiling(val Mod 10)
                        If dec = 0 Then
                            Return Math.Floor(val / 10) * 10
                        ElseIf dec <= 5 Then
                            Return Math.Floor(val / 10) * 10 + 5
                        Else
                            Return Math.Ceiling(val / 10) * 10
                        End If
                End Select
        End Select
    End Function


    Public Property [type]() As ucArrondi.TypeArrondi
        Get
            ' Before InitControl, SelectedValue is Nothing, and CType turns that into 0, which is
            ' None.
            Return CType(cbType.SelectedValue, TypeArrondi)
        End Get
        Set(ByVal Value As ucArrondi.TypeArrondi)
            cbType.SelectedValue = CInt(Value)
        End Set
    End Property

    Public Property sens() As ucArrondi.SensArrondi
        Get
            Return CType(cbSens.SelectedValue, SensArrondi)
        End Get
        Set(ByVal Value As ucArrondi.SensArrondi)
            cbSens.SelectedValue = CInt(Value)
        End Set
    End Property

    Public Property unite() As Integer
        Get
            ' An empty digit box holds DBNull, which is read as 0 instead of failing in CInt.
            If tbUnite.Value Is DBNull.Value Then
                Return 0
            End If
            Return CInt(tbUnite.Value)
        End Get
        Set(ByVal Value As Integer)
            tbUnite.Value = Value
        End Set
    End Property

    Public Event TypeChanged As EventHandler(Of EventArgs)

    Public Event SensChanged As EventHandler(Of EventArgs)

    Public Event UniteChanged As EventHandler(Of EventArgs)

    ''' <summary>
    ''' The event is raised before the Enabled states are updated, so handlers still see the
    ''' previous enablement.
    ''' </summary>
    Private Sub cbType_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbType.SelectedIndexChanged
        RaiseEvent TypeChanged(sender, e)
        ' Index 0 is "no rounding", where direction does not matter.
        If cbType.SelectedIndex = 0 Then
            cbSens.Enabled = False
        Else
            cbSens.Enabled = True
        End If
        ' Index 4 is the fixed-unit mode, the only one that reads the digit box.
        If cbType.SelectedIndex = 4 Then
            tbUnite.Enabled = True
        Else
            tbUnite.Enabled = False
        End If
    End Sub

    Private Sub cbSens_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSens.SelectedIndexChanged
        RaiseEvent SensChanged(sender, e)
    End Sub

    Private Sub tbUnite_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbUnite.ValueChanged
        RaiseEvent UniteChanged(sender, e)
    End Sub

    ''' <summary>
    ''' Only builds the controls; the combo lists stay empty until InitControl is called.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
