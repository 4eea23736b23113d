<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ucArrondi
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents cbSens As System.Windows.Forms.ComboBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cbType As System.Windows.Forms.ComboBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents tbUnite As C1.Win.C1Input.C1NumericEdit

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.tbUnite = New C1.Win.C1Input.C1NumericEdit()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.cbSens = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cbType = New System.Windows.Forms.ComboBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.tbUnite, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tbUnite
        '
        Me.tbUnite.DataType = GetType(Short)
        Me.tbUnite.EditMask = "#"
        Me.tbUnite.ErrorInfo.ErrorMessage = "Saisissez un chiffre entre 0 et 9"
        Me.tbUnite.ErrorInfo.ErrorMessageCaption = "Erreur de saisie"
        Me.tbUnite.ErrorInfo.ValueOnError = CType(0, Short)
        Me.tbUnite.Location = New System.Drawing.Point(356, 0)
        Me.tbUnite.Name = "tbUnite"
        Me.tbUnite.NumericInputKeys = CType(0, C1.Win.C1Input.NumericInputKeyFlags)
        Me.tbUnite.PostValidation.ErrorMessage = "Entrez une valeur entre 0 et 9"
        Me.tbUnite.PostValidation.Inherit = CType(1, C1.Win.C1Input.PostValidationInheritFlags)
        Me.tbUnite.PostValidation.Intervals.AddRange(New C1.Win.C1Input.ValueInterval() {New C1.Win.C1Input.ValueInterval(CType(0, Long), CType(9, Long), True, True)})
        Me.tbUnite.Size = New System.Drawing.Size(29, 20)
        Me.tbUnite.TabIndex = 5
        Me.tbUnite.Tag = Nothing
        Me.tbUnite.VisibleButtons = CType(0, C1.Win.C1Input.DropDownControlButtonFlags)
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(325, 3)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(35, 13)
        Me.Label23.TabIndex = 4
        Me.Label23.Text = "Unité:"
        '
        'cbSens
        '
        Me.cbSens.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSens.Location = New System.Drawing.Point(209, 0)
        Me.cbSens.Name = "cbSens"
        Me.cbSens.Size = New System.Drawing.Size(110, 21)
        Me.cbSens.TabIndex = 3
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(160, 3)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(52, 13)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "Direction:"
        '
        'cbType
        '
        Me.cbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbType.Location = New System.Drawing.Point(33, 0)
        Me.cbType.Name = "cbType"
        Me.cbType.Size = New System.Drawing.Size(121, 21)
        Me.cbType.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(3, 3)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(34, 13)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Type:"
        '
        'ucArrondi
        '
        Me.Controls.Add(Me.tbUnite)
        Me.Controls.Add(Me.cbSens)
        Me.Controls.Add(Me.cbType)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label11)
        Me.Name = "ucArrondi"
        Me.Size = New System.Drawing.Size(391, 22)
        CType(Me.tbUnite, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
