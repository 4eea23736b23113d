' Starts an import of a delimited text file into a SQL Server database and sets up the form that
' configures it. At load, settings and the command line fill the controls, and CheckChanged keeps
' the position, default and option fields in line with the "not present" boxes. StartImport runs
' the steps in a fixed order: clear per-run state, validate the form and the connection, show the
' parsed first line for confirmation, then read, check and import the file behind a status
' display. The state shared between steps lives in the lookup tables and position fields, which
' CleanData resets at the start of every run.
Imports System.Data.SqlClient
Imports System.Text
Imports C1.Win.C1Input

Partial Public Class frmImport
    Inherits System.Windows.Forms.Form

    'Position de chaque element dans le fichier

    Dim posList As New Hashtable

    'Marge configurée par l'utilisateur
    'Determine si les prix de vente devraient être calculés

    Dim catHash As New Hashtable(StringComparer.CurrentCultureIgnoreCase)
    ''' <summary>
    ''' These tables and catHash above compare keys ignoring case under the current culture, so
    ''' "Rouge" and "ROUGE" fall on one entry.
    ''' </summary>
    Dim sCatHash As New Hashtable(StringComparer.CurrentCultureIgnoreCase)
    Dim fournHash As New Hashtable(StringComparer.CurrentCultureIgnoreCase)
    Dim coulHash As New Hashtable(StringComparer.CurrentCultureIgnoreCase)
    Dim tailLongHash As New Hashtable(StringComparer.CurrentCultureIgnoreCase)
    Dim critHash As New Hashtable(StringComparer.CurrentCultureIgnoreCase)
    Dim artHash As New Hashtable(StringComparer.CurrentCultureIgnoreCase)
    Dim modelHash As New Hashtable(StringComparer.CurrentCultureIgnoreCase)

    ''' <summary>
    ''' Like the other per-run tables, this list is emptied by CleanData at the start of each
    ''' import, so nothing carries over between runs.
    ''' </summary>
    Dim changedModHash As New Hashtable(StringComparer.CurrentCultureIgnoreCase)
    Dim skippedLines As New List(Of Integer)

    ''' <summary>
    ''' These tables use the same case-insensitive comparer as the file tables above, so names from
    ''' the file and from the database match regardless of case.
    ''' </summary>
    Dim DBCatHash As New Hashtable(StringComparer.CurrentCultureIgnoreCase)
    Dim DBSCatHash As New Hashtable(StringComparer.CurrentCultureIgnoreCase)
    Dim DBModHash As New Hashtable(StringComparer.CurrentCultureIgnoreCase)

    ''' <summary>
    ''' Unlike the tables above, this one uses the default comparer, so its keys are case-sensitive.
    ''' </summary>
    Dim hashEANChanges As New Hashtable

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmImport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Brings the enabled and read-only states in line with the check boxes before the form is
        ' used.
        CheckChanged()

        ' TestConnexion returns Nothing on success, so any message means the database is
        ' unreachable and the import cannot be started.
        If TestConnexion() IsNot Nothing Then
            btStart.Enabled = False
        End If

        ' The rounding control is initialised first and then gets its type, direction and unit
        ' from the saved settings.
        UcArrondi1.InitControl()
        UcArrondi1.type = My.Settings.TypeArrondi
        UcArrondi1.sens = My.Settings.SensArrondi
        UcArrondi1.unite = My.Settings.UniteArrondi

        ' "-f" may appear anywhere, but the path is always read from the second argument, so the
        ' expected form is "-f path".
        If My.Application.CommandLineArgs.Contains("-f") AndAlso My.Application.CommandLineArgs.Count >= 2 Then
            tbWorkingFile.Text = My.Application.CommandLineArgs(1)
        End If
    End Sub

    Private Sub CheckChanged()
        ' Static, so it keeps its value across calls; it turns any nested call into a no-op while
        ' the boxes below are being changed.
        Static checking As Boolean = False
        If checking Then
            Return
        End If

        If Me.Visible = False Then
            Return
        End If

        checking = True

        ' Turning off the whole article part also marks every article-level column as absent.
        If chkNoArt.Checked Then
            chkNoArtCode.Checked = True
            chkNoEAN.Checked = True
            chkNoCoul.Checked = True
            chkNoTail.Checked = True
            chkNoPA.Checked = True
            chkNoPV.Checked = True
            chkNoPAM.Checked = True
            chkNoArt.Checked = True
        End If

        gbArtInfo.Enabled = Not chkNoArt.Checked

        tbCoulPos.ReadOnly = chkNoCoul.Checked
        ' A default color can be typed only when there is no color column or empty colors are
        ' allowed. These are the same cases in which CheckInterfaceValues requires a default.
        tbCoulDef.ReadOnly = (chkNoCoul.Checked = False And chkAllowEmptyColor.Checked = False)
        chkAllowEmptyColor.Enabled = (chkNoCoul.Checked = False)
        tbCritPos.ReadOnly = chkNoCrit.Checked
        tbCritSep.ReadOnly = chkNoCrit.Checked
        tbFournPos.ReadOnly = chkNoFourn.Checked
        ' The default supplier is editable only when there is no supplier column; the sub-category
        ' default below follows the same rule.
        tbFournDef.ReadOnly = chkNoFourn.Checked = False
        tbSCatPos.ReadOnly = chkNoSCat.Checked
        tbScatDef.ReadOnly = chkNoSCat.Checked = False
        tbObsPos.ReadOnly = chkNoObs.Checked
        tbArtPos.ReadOnly = chkNoArtCode.Checked
        tbEANPos.ReadOnly = chkNoEAN.Checked
        gbEANOpt.Enabled = (chkNoEAN.Checked = False)
        ' The EAN prefix is editable only when there is no EAN column, which is when
        ' CheckInterfaceValues requires one.
        tbEANPrefix.ReadOnly = (chkNoEAN.Checked = False)
        tbPAPos.ReadOnly = chkNoPA.Checked
        chkAllowPrixAchat0.Enabled = chkNoPA.Checked = False
        tbPAMPos.ReadOnly = chkNoPAM.Checked
        chkAllowPrixAchatMoyen0.Enabled = (chkNoPAM.Checked = False)
        tbPVPos.ReadOnly = chkNoPV.Checked
        chkAllowPrixVente0.Enabled = (chkNoPV.Checked = False)
        tbTailPos.ReadOnly = chkNoTail.Checked
        tbTailDef.ReadOnly = (chkNoTail.Checked = False And chkAllowEmptyTail.Checked = False)
        chkAllowEmptyTail.Enabled = (chkNoTail.Checked = False)
        tbLongPos.ReadOnly = chkNoLong.Checked

        ' A sale price can only be computed from a purchase price, so the group is usable only
        ' when the file has a purchase price and no sale price.
        If chkNoPA.Checked = False AndAlso chkNoPV.Checked = True Then
            gbCalculPV.Enabled = True
        Else
            gbCalculPV.Enabled = False
        End If

        tbMarge.Enabled = chkAutoPV.Checked
        UcArrondi1.Enabled = chkAutoPV.Checked

        ' Reset on every path past the guard, so later calls are not blocked.
        checking = False
    End Sub

    Private Sub DefineImportFile()
        With Me.OpenFileDialog1
            .CheckFileExists = True
            .FileName = tbWorkingFile.Text
            .Filter = "Fichier d'import (*.txt;*.prn;*.csv)|*.txt;*.prn;*.csv|Tous les fichiers|*.*"
        End With

        If OpenFileDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            tbWorkingFile.Text = OpenFileDialog1.FileName
        End If
    End Sub

#Region "Start import"
    Private Sub StartImport()
        ' Enabled is also false when the parent group is disabled, so a box left checked inside
        ' the disabled price group does not turn on computation.
        Me.autoPV = chkAutoPV.Checked AndAlso chkAutoPV.Enabled
        marge = CType(tbMarge.Value, Double)

        'Remise à zéro des données membres qui vont être remplies
        Me.CleanData()

        'Verifie les valeurs saisies par l'utilisateur et leur validité
        If Not Me.CheckInterfaceValues() Then
            Return
        End If

        'Montre un echantillon des données 
        If Not Me.ShowSample Then
            Return
        End If

        ' Only the steps after the sample are covered by the Try, and the status display is hidden
        ' in Finally whether they succeed, return early or throw.
        Try
            'Montre l'interface de progression
            Me.ShowStatus()

            'Lit et vérifie les données du fichier
            If Not Me.CheckInputFile Then
                Return
            End If

            'récupère les données et les valide
            If Not Me.FillStructure Then
                Return
            End If

            'Sauvegarde les paramètres pour la prochaine insertion
            Me.SaveSettings()

            'Commence le processus d'importation
            Me.ProcessImport()
        Catch ex As Exception
            MessageBox.Show("Erreur indéterminée: " & ex.ToString)

        Finally
            Me.HideStatus()
        End Try
    End Sub

    Private Sub CleanData()
        'Remet tout à zéro pour ne pas avoir de résidus des traitements précédents
        Me.orderArt = 0
        Me.orderCoul = 0
        Me.orderTail = 0
        Me.orderLong = 0
        Me.orderModel = 0
        Me.orderFourn = 0
        Me.orderCat = 0
        Me.orderSCat = 0
        Me.orderCrit = 0
        Me.orderEAN = 0
        Me.orderPA = 0
        Me.orderPAM = 0
        Me.orderPV = 0
        Me.maxOrder = 0

        Me.catHash.Clear()
        Me.sCatHash.Clear()
        Me.fournHash.Clear()
        Me.coulHash.Clear()
        Me.tailLongHash.Clear()
        Me.critHash.Clear()
        Me.modelHash.Clear()
        Me.artHash.Clear()
        Me.hashEANChanges.Clear()
        Me.changedModHash.Clear()
        Me.DBCatHash.Clear()
        Me.DBSCatHash.Clear()
        Me.DBModHash.Clear()
        Me.skippedLines.Clear()
    End Sub

    Private Function TestConnexion() As String
        ' The connection is only opened to test it; Using closes it before returning.
        Using conn As New SqlConnection(GetCxString)
            Try
                conn.Open()
                ' The schema gets the connection string only after a successful open.
                ChangeSchemaConnection()
                Return Nothing

            Catch ex As SqlException
                ' Only these two exception types become messages; any other exception goes to the
                ' caller.
                Return ex.Message
            Catch ex2 As InvalidOperationException
                Return ex2.Message
            End Try
        End Using
    End Function

    Private Sub ChangeSchemaConnection()
        'Connexion à la base de données
        schemaDef.Schema.Connections.Item(0).ConnectionString = GetCxString()
    End Sub

    Private Function GetCxString() As String
        Dim builder As New SqlConnectionStringBuilder
        builder.DataSource = My.Settings.DBServer
        builder.InitialCatalog = My.Settings.DBName
        ' Uses SQL Server login from the settings rather than Windows authentication, with a
        ' 10-second connection timeout.
        builder.IntegratedSecurity = False
        builder.UserID = My.Settings.DBUser
        builder.Password = My.Settings.DBPassword
        builder.ConnectTimeout = 10
        Return builder.ConnectionString
    End Function

    Private Function CheckInterfaceValues() As Boolean
        ' Checks run in this order and stop at the first failure, with one message box each, so
        ' the user sees one problem at a time.
        If My.Computer.FileSystem.FileExists(Me.tbWorkingFile.Text) = False Then
            MessageBox.Show("Le fichier d'import est introuvable.", "Erreur de saisie", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If TestConnexion() IsNot Nothing Then
            MessageBox.Show("Les paramètres de connexion à la base ne sont pas définis correctement.", "Erreur de saisie", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If Me.tbItemSep.Text.Length <> 1 Then
            MessageBox.Show("Vous devez définir un séparateur de champs contenant un seul caractère.", "Erreur de saisie", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If chkNoCrit.Checked = False AndAlso Me.tbCritSep.Text.Length <> 1 Then
            MessageBox.Show("Vous devez définir un séparateur de critères contenant un seul caractère.", "Erreur de saisie", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        'Le separateur de critère doit etre  different du separateur de champs
        If chkNoCrit.Checked = False AndAlso Me.tbCritSep.Text = Me.tbItemSep.Text Then
            MessageBox.Show("Vous devez définir un séparateur de critères différent du séparateur de champs.", "Erreur de saisie", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        'Vérifie la cohérence des valeurs des positions
        If Me.tbModelPos.Text.Length = 0 OrElse Me.tbCatPos.Text.Length = 0 OrElse (Me.chkNoArtCode.Checked = False AndAlso Me.tbArtPos.Text.Length = 0) _
            OrElse (Me.chkNoCoul.Checked = False AndAlso Me.tbCoulPos.Text.Length = 0) OrElse (Me.chkNoTail.Checked = False AndAlso Me.tbTailPos.Text.Length = 0) _
            OrElse (Me.chkNoLong.Checked = False AndAlso Me.tbLongPos.Text.Length = 0) OrElse (Me.chkNoFourn.Checked = False AndAlso Me.tbFournPos.Text.Length = 0) _
            OrElse (Me.chkNoSCat.Checked = False AndAlso Me.tbSCatPos.Text.Length = 0) OrElse (Me.chkNoEAN.Checked = False AndAlso Me.tbEANPos.Text.Length = 0) _
            OrElse (Me.chkNoPA.Checked = False AndAlso Me.tbPAPos.Text.Length = 0) OrElse (Me.chkNoPAM.Checked = False AndAlso Me.tbPAMPos.Text.Length = 0) _
            OrElse (Me.chkNoPV.Checked = False AndAlso Me.tbPVPos.Text.Length = 0) OrElse (Me.chkNoObs.Checked = False AndAlso Me.tbObsPos.Text.Length = 0) _
            OrElse (Me.chkNoCrit.Checked = False AndAlso Me.tbCritPos.Text.Length = 0) Then
            MessageBox.Show("Vous devez définir la position de tous les éléments marqués comme présents.", "Erreur de saisie", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' A color default is needed when there is no color column or when empty colors may be
        ' replaced.
        If chkNoCoul.Checked OrElse chkAllowEmptyColor.Checked Then
            If Me.tbCoulDef.Text.Length = 0 Then
                MessageBox.Show("Vous devez définir un nom de couleur par défaut.", "Erreur de saisie", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If

        If Me.chkNoFourn.Checked AndAlso Me.tbFournDef.Text.Length = 0 Then
            MessageBox.Show("Vous devez définir un nom de fournisseur par défaut.", "Erreur de saisie", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If chkNoTail.Checked OrElse chkAllowEmptyTail.Checked Then
            If Me.tbTailDef.Text.Length = 0 Then
                MessageBox.Show("Vous devez définir un nom de taille par défaut.", "Erreur de saisie", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End If

        If chkNoSCat.Checked AndAlso Me.tbScatDef.Text.Length = 0 Then
            MessageBox.Show("Vous devez définir un nom de sous catégorie par défaut.", "Erreur de saisie", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If chkNoEAN.Checked AndAlso CType(tbEANPrefix.Value, String).Length = 0 Then
            MessageBox.Show("Vous devez définir un préfixe EAN par défaut.", "Erreur de saisie", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        If CheckPositions() = False Then
            Return False
        End If

        ' Articles cannot be created without a store, so the CountMag procedure's output count
        ' must be above zero.
        If chkNoArt.Checked = False Then
            Using proc As cProcExec = New cProcExec(GetCxString, "CountMag")
                proc.AddParam("count", 0, ParameterDirection.Output)
                proc.Exec()
                If proc.GetIntParamValue("count") = 0 Then
                    MessageBox.Show("Vous devez avoir au moins un magasin défini pour créer des articles.", "Erreur de saisie", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            End Using
        End If

        ' Skipping existing EAN codes and overwriting them cannot both be chosen.
        If chkSkipExisting.Checked AndAlso chkRemoveOldEAN.Checked Then
            MessageBox.Show("Vous devez choisir entre l'option permettant de sauter les codes EAN déjà existants dans la base et cette permettant de les écraser.", "Erreur de saisie", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        Return True
    End Function

    Private Function ShowSample() As Boolean
        Using fileParser As New Microsoft.VisualBasic.FileIO.TextFieldParser(Me.tbWorkingFile.Text)
            ' The single-character separator from the form is the only delimiter, and fields are
            ' trimmed.
            fileParser.Delimiters = New String() {tbItemSep.Text}
            fileParser.TextFieldType = FileIO.FieldType.Delimited
            fileParser.TrimWhiteSpace = True

            Dim currentLine As String()
            Dim sb As New Text.StringBuilder("Voici les valeurs de la première ligne de données.")
            sb.AppendLine()
            sb.AppendLine()
            Try
                currentLine = fileParser.ReadFields
                ' A file with no data line gives Nothing, counted as a line of no element.
                If currentLine Is Nothing Then currentLine = New String() {}
            Catch ex As FileIO.MalformedLineException
                MessageBox.Show(String.Format("Erreur de format : {0}" & vbCrLf, ex.Message), "Validation des positions")
                Return False
            End Try

            ' With skipped positions allowed, the line may have extra fields but not fewer than
            ' maxOrder. Otherwise the count must match exactly: for example, with maxOrder 5, a
            ' 7-field line passes only in the first case. An empty file, turned into an empty
            ' array above, fails whenever maxOrder is above zero.
            If Me.chkAllowSkipPos.Checked Then
                If currentLine.Length < Me.maxOrder Then
                    MessageBox.Show(String.Format("La ligne 1 contient {0} élements au lieu de {1} attendus", currentLine.Length, Me.maxOrder), "Validation des positions")
                    Return False
                End If
            ElseIf currentLine.Length <> Me.maxOrder Then
                MessageBox.Show(String.Format("La ligne 1 contient {0} élements au lieu de {1} attendus", currentLine.Length, Me.maxOrder), "Validation des positions")
                Return False
            End If

            sb.AppendLine("Modèle: " & currentLine(Me.orderModel))
            sb.AppendLine("Catégorie: " & currentLine(Me.orderCat))
            ' An absent sub-category, supplier, color or size shows the default that will be used
            ' instead; other absent fields are left out of the sample.
            If Me.orderSCat = NOTPRESENT Then
                sb.AppendLine("Sous catégorie (défaut): " & Me.tbScatDef.Text.Trim)
            Else
                sb.AppendLine("Sous catégorie: " & currentLine(Me.orderSCat))
            End If

            If Me.orderFourn = NOTPRESENT Then
                sb.AppendLine("Fournisseur (défaut): " & Me.tbFournDef.Text.Trim)
            Else
                sb.AppendLine("Fournisseur: " & currentLine(Me.orderFourn))
            End If

            If Me.orderCrit <> NOTPRESENT Then
                sb.AppendLine("Critère: " & currentLine(Me.orderCrit))
            End If

            If Me.orderObs <> NOTPRESENT Then
                sb.AppendLine("Observation: " & currentLine(Me.orderObs))
            End If

            If Me.orderArt <> NOTPRESENT Then
                sb.AppendLine("Code article: " & currentLine(Me.orderArt))
            End If

            If Me.orderEAN <> NOTPRESENT Then
                sb.AppendLine("Code EAN: " & currentLine(Me.orderEAN))
            End If

            If Me.orderCoul = NOTPRESENT Then
                sb.AppendLine("Couleur (défaut): " & Me.tbCoulDef.Text.Trim)
            Else
                sb.AppendLine("Couleur: " & currentLine(Me.orderCoul))
            End If

            If Me.orderTail = NOTPRESENT Then
                sb.AppendLine("Taille (défaut): " & Me.tbTailDef.Text.Trim)
            Else
                sb.AppendLine("Taille: " & currentLine(Me.orderTail))
            End If

            If Me.orderLong <> NOTPRESENT Then
                sb.AppendLine("Longueur: " & currentLine(Me.orderLong))
            End If

            ' Each price goes through GetDouble; a text that cannot be converted raises
            ' InvalidCastException, which is reported as a likely decimal separator mismatch.
            Try
                If Me.orderPA <> NOTPRESENT Then
                    sb.AppendLine(String.Format("Prix achat: {0:c}", GetDouble(currentLine(Me.orderPA))))
                End If

                If Me.orderPAM <> NOTPRESENT Then
                    sb.AppendLine(String.Format("P.A. Moyen: {0:c}", GetDouble(currentLine(Me.orderPAM))))
                End If

                If Me.orderPV = NOTPRESENT Then
                    ' The same test as autoPV in StartImport. The price is purchase price times
                    ' margin, then rounded by the rounding control: a purchase price of 10 with a
                    ' margin of 2.5 gives 25 before rounding. The purchase price column is present
                    ' here because the price group is enabled only when it is.
                    If Me.chkAutoPV.Checked AndAlso Me.chkAutoPV.Enabled Then
                        sb.AppendLine(String.Format("Prix vente calculé: {0:c}", Me.UcArrondi1.ComputeValue(GetDouble(currentLine(Me.orderPA)) * CType(Me.tbMarge.Value, Double))))
                    End If
                Else
                    sb.AppendLine(String.Format("Prix vente: {0:c}", GetDouble(currentLine(Me.orderPV))))
                End If
            Catch ex As InvalidCastException
                MessageBox.Show("Erreur de conversion de décimales. Vérifiez que vous avez indiqué correctement le séparateur de décimales utilisé dans le fichier à importer.", "Erreur")
                Return False
            End Try

            sb.AppendLine()
            sb.AppendLine("Appuyez sur OK si les valeurs sont valides.")
            ' The import continues only if the user confirms with OK; Cancel returns False.
            Return (MessageBox.Show(sb.ToString, "Validation des positions", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK)
        End Using
    End Function

    Private Function GetDouble(ByVal str As String) As Double
        ' The file's decimal separator from the settings is replaced by the application culture's
        ' currency separator before conversion. For example, with "." in the settings and a ","
        ' culture, "12.50" becomes "12,50" and converts to 12.5. Text that is not a number throws
        ' InvalidCastException.
        Return CType(str.Replace(My.Settings.decimalSeparator, My.Application.Culture.NumberFormat.CurrencyDecimalSeparator), Double)
    End Function

#End Region

End Class
