' Declares the settings form's option controls, including checkboxes, text boxes and numeric
' inputs, along with integer position fields, price-calculation settings and length limits. It
' keeps a reference to a status form and overrides Dispose so that the designer component
' container is released along with the form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmImport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Container for designer-created components, released in Dispose; it can be Nothing, which
    ''' Dispose checks for.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods of this class attach to each control's events through Handles
    ''' clauses.
    ''' </summary>
    Friend WithEvents chkNoPAM As System.Windows.Forms.CheckBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents tbLongPos As C1.Win.C1Input.C1TextBox
    Friend WithEvents chkNoLong As System.Windows.Forms.CheckBox
    Friend WithEvents chkAutoReplaceEAN As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllowPrixAchat0 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllowPrixVente0 As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllowPrixAchatMoyen0 As System.Windows.Forms.CheckBox
    Friend WithEvents chkSkipDuplicates As System.Windows.Forms.CheckBox
    Friend WithEvents gbEANOpt As System.Windows.Forms.GroupBox
    Friend WithEvents chkRemoveOldEAN As System.Windows.Forms.CheckBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents tbEANPrefix As C1.Win.C1Input.C1NumericEdit
    Friend WithEvents chkSkipExisting As System.Windows.Forms.CheckBox
    Friend WithEvents tbDecimalSep As System.Windows.Forms.TextBox
    Friend WithEvents Label26 As System.Windows.Forms.Label

#Region " Variables "

    'Constantes pour les pos des champs
    Private orderArt As Integer
    Private orderCoul As Integer
    Private orderTail As Integer
    Private orderLong As Integer
    Private orderModel As Integer
    Private orderFourn As Integer
    Private orderCat As Integer
    Private orderSCat As Integer
    Private orderCrit As Integer
    Private orderEAN As Integer
    Private orderPA As Integer
    Private orderPAM As Integer
    Private orderPV As Integer
    Private orderObs As Integer
    Private maxOrder As Integer
    'Hash qui contient la position de tous les chps
    'calcul automatique des PV ?
    Private autoPV As Boolean
    'marge %
    Private marge As Double

    'Hash tables pour associer des ID aux chps libres. 
    'liste des lignes non traitées

    'Hashtable pour eviter la duplication dans la base

    'Constantes
    Private Const NOTPRESENT As Integer = -1
    ''' <summary>
    ''' FIELD_SEP and autoEANIdentifier are the same character, so any text containing one also
    ''' contains the other.
    ''' </summary>
    Private Const FIELD_SEP As String = "¤"
    ''' <summary>
    ''' Fixed length limits, compiled in as constants.
    ''' </summary>
    Private Const maxCatLength As Integer = 50
    Private Const maxSCatLength As Integer = 50
    Private Const maxModelLength As Integer = 25
    Private Const maxCoulLength As Integer = 25
    Private Const autoEANIdentifier As String = "¤"

    'Table de gestion des EAN 13

    ' Statut aux
    Private frmStat As frmStatus
#End Region

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Components are only disposed on an explicit Dispose call (disposing True), never from
        ' the finalizer path, and only when the container was created.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Always runs, even when disposing is False, so the base form still releases its own
        ' resources.
        MyBase.Dispose(disposing)
    End Sub

End Class
