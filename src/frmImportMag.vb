' Holds the logic of a product import form: the buttons for testing the connection, browsing for a
' file, checking and saving settings, and starting the import, plus a set of option checkboxes.
' Long work is reported through a status window, which ShowStatus creates and HideStatus disposes;
' SetStatus, ResetStatus and PerformStep all use that window in between, so they must be called
' only while it exists. Small private classes hold ids between import steps. Four C1 data sets,
' one per import phase, are each given filters before filling so that rows whose key is zero are
' not loaded.
Imports C1.Win.C1Input
Imports C1.Data

Partial Public Class frmImport

    Inherits System.Windows.Forms.Form
#Region " Windows Form Designer generated code "

#End Region

    ''' <summary>
    ''' Makes a new status window owned by this form and disables this form, so no other button can
    ''' be used while a long task runs.
    ''' </summary>
    Private Sub ShowStatus()
        frmStat = New frmStatus
        frmStat.Show(Me)
        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' DoEvents lets the label repaint while the caller keeps the UI thread busy; without it the
    ''' new text would only show once the work ends.
    ''' </summary>
    Private Sub SetStatus(ByVal txt As String)
        frmStat.ChangeStatus(txt)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Resets the bar before setting the text, so SetStatus("x", 50) shows the text "x" and an
    ''' empty bar with a maximum of 50.
    ''' </summary>
    Private Sub SetStatus(ByVal txt As String, ByVal max As Integer)
        ResetStatus(max)
        SetStatus(txt)
    End Sub

    Private Sub ResetStatus(ByVal max As Integer)
        frmStat.ResetAdvancement(max)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Advances the bar by its step, then pumps messages so the change is drawn at once.
    ''' </summary>
    Private Sub PerformStep()
        frmStat.PerformStep()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Re-enables this form only when the status window is still visible, then always disposes the
    ''' window and clears the field, so a second call does nothing.
    ''' </summary>
    Private Sub HideStatus()
        If frmStat IsNot Nothing Then
            If frmStat.Visible Then
                Me.Enabled = True
                frmStat.Hide()
            End If
            frmStat.Dispose()
            frmStat = Nothing
        End If
    End Sub

    ''' <summary>
    ''' TestConnexion returns Nothing when the connection works, or else an error text that is shown
    ''' to the user; the Start button follows the result, so an import can only be launched after a
    ''' successful test.
    ''' </summary>
    Private Sub CheckConnexion()
        Dim res As String = TestConnexion()
        If res Is Nothing Then
            MessageBox.Show("Vos paramètres de connexion sont définis correctement.", "Connexion", MessageBoxButtons.OK, MessageBoxIcon.Information)
            btStart.Enabled = True
        Else
            MessageBox.Show("Erreur de connexion à la base:" & vbCrLf & res, "Connexion", MessageBoxButtons.OK, MessageBoxIcon.Error)
            btStart.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Copies the three rounding choices from the rounding control into user settings and writes
    ''' them to disk at once.
    ''' </summary>
    Private Sub SaveSettings()
        My.Settings.TypeArrondi = UcArrondi1.type
        My.Settings.SensArrondi = UcArrondi1.sens
        My.Settings.UniteArrondi = UcArrondi1.unite
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Returns the text after the last match, e.g. SubstringAfter("a.b.c", ".") gives "c"; with no
    ''' match the input comes back unchanged.
    ''' </summary>
    Private Function SubstringAfter(ByVal lookIn As String, ByVal value As String) As String
        Dim pos As Integer = lookIn.LastIndexOf(value)
        If pos >= 0 Then
            Return lookIn.Substring(pos + value.Length)
        Else
            Return lookIn
        End If
    End Function
    ''' <summary>
    ''' Returns the text before the last match, e.g. SubstringBefore("a.b.c", ".") gives "a.b"; with
    ''' no match the input comes back unchanged.
    ''' </summary>
    Private Function SubstringBefore(ByVal lookIn As String, ByVal value As String) As String
        Dim pos As Integer = lookIn.LastIndexOf(value)
        If pos >= 0 Then
            Return lookIn.Substring(0, pos)
        Else
            Return lookIn
        End If
    End Function

    Private Sub btExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Every option checkbox handler below only calls CheckChanged, so all option-dependent logic
    ''' sits in one routine.
    ''' </summary>
    Private Sub chkNoCoul_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoCoul.CheckedChanged
        CheckChanged()
    End Sub

    Private Sub chkNoTail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoTail.CheckedChanged
        CheckChanged()
    End Sub

    Private Sub chkNoLong_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoLong.CheckedChanged
        CheckChanged()
    End Sub

    Private Sub chkNoFourn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoFourn.CheckedChanged
        CheckChanged()
    End Sub

    Private Sub chkNoSCat_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoSCat.CheckedChanged
        CheckChanged()
    End Sub

    Private Sub chkNoCrit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoCrit.CheckedChanged
        CheckChanged()
    End Sub

    Private Sub chkNoObs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoObs.CheckedChanged
        CheckChanged()
    End Sub

    Private Sub chkNoEAN_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoEAN.CheckedChanged
        CheckChanged()
    End Sub

    Private Sub chkNoPA_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoPA.CheckedChanged
        CheckChanged()
    End Sub

    Private Sub chkNoPAM_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoPAM.CheckedChanged
        CheckChanged()
    End Sub

    Private Sub chkNoPV_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoPV.CheckedChanged
        CheckChanged()
    End Sub

    Private Sub chkNoArt_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoArt.CheckedChanged
        CheckChanged()
    End Sub

    Private Sub chkNoArtCode_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoArtCode.CheckedChanged
        CheckChanged()
    End Sub

    Private Sub chkAllowEmptyColor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllowEmptyColor.CheckedChanged
        CheckChanged()
    End Sub

    Private Sub chkAllowEmptyTail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllowEmptyTail.CheckedChanged
        CheckChanged()
    End Sub

    Private Sub chkAutoPV_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAutoPV.CheckedChanged
        CheckChanged()
    End Sub

    Private Sub btStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btStart.Click
        StartImport()
    End Sub

    Private Sub btTestDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btTestDB.Click
        CheckConnexion()
    End Sub

    Private Sub btBrowseFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btBrowseFile.Click
        DefineImportFile()
    End Sub

    ''' <summary>
    ''' Settings are saved and the sample is shown only when CheckInterfaceValues returns True;
    ''' otherwise nothing is saved.
    ''' </summary>
    Private Sub btCheckAndSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btCheckAndSave.Click
        If Not CheckInterfaceValues() Then
            Return
        End If
        Me.SaveSettings()
        ShowSample()
    End Sub

    ''' <summary>
    ''' F1 opens the same help file, at its table of contents, as the Help button.
    ''' </summary>
    Private Sub frmImport_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            Help.ShowHelp(Me, "ImportProduit.chm", HelpNavigator.TableOfContents)
        End If
    End Sub

    Private Sub btHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btHelp.Click
        Help.ShowHelp(Me, "ImportProduit.chm", HelpNavigator.TableOfContents)
    End Sub

    ''' <summary>
    ''' Each time the schema is created, its connection is changed through ChangeSchemaConnection.
    ''' </summary>
    Private Sub schemaDef_CreateSchema(ByVal sender As Object, ByVal e As System.EventArgs) Handles schemaDef.CreateSchema
        ChangeSchemaConnection()
    End Sub

    ''' <summary>
    ''' Holds a category id together with three related ids, all set once by the constructor.
    ''' </summary>
    Private Class CatInfo
        Public CatId As Integer
        Public GamId As Integer
        Public GriTId As Integer
        Public GriLId As Integer
        Public Sub New(ByVal cat As Integer, ByVal gam As Integer, ByVal griT As Integer, ByVal griL As Integer)
            CatId = cat
            GamId = gam
            GriTId = griT
            GriLId = griL
        End Sub
    End Class

    ''' <summary>
    ''' Pairs a sub-category id with the id of its parent category.
    ''' </summary>
    Private Class SCatInfo
        Public SCatId As Integer
        Public CatId As Integer
        Public Sub New(ByVal sCat As Integer, ByVal cat As Integer)
            SCatId = sCat
            CatId = cat
        End Sub
    End Class

    ''' <summary>
    ''' Keyed by its criteres text; observation starts as an empty string, so the one-argument
    ''' constructor never leaves it as Nothing.
    ''' </summary>
    Private Class ModInfo
        Public modId As Integer
        Public criteres As String
        Public gamId As Integer
        Public griTId As Integer
        Public griLId As Integer
        Public observation As String = ""
        Public Sub New(ByVal crit As String)
            criteres = crit
        End Sub
        Public Sub New(ByVal crit As String, ByVal obs As String)
            criteres = crit
            observation = obs
        End Sub
    End Class

    ''' <summary>
    ''' Keeps the line number an article came from; EAN starts as autoEANIdentifier until another
    ''' value is assigned.
    ''' </summary>
    Private Class ArtInfo
        Public lineCnt As Integer
        Public EAN As String = autoEANIdentifier
        Public PA As Double
        Public PAM As Double
        Public PV As Double
        Public code As Long
        Public Sub New(ByVal line As Integer)
            lineCnt = line
        End Sub
    End Class

#Region "Phase 1:FillComplementaries"

    ''' <summary>
    ''' Each filter keeps rows with id 0 out of its table when this data set fills.
    ''' </summary>
    Private Sub DSPhase1_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSPhase1.BeforeFill
        e.Filter.Add(New FilterCondition(Me.DSPhase1, "FournMag", "id <> 0"))
        e.Filter.Add(New FilterCondition(Me.DSPhase1, "Critere", "id <> 0"))
        e.Filter.Add(New FilterCondition(Me.DSPhase1, "Taille", "id <> 0"))
        e.Filter.Add(New FilterCondition(Me.DSPhase1, "Couleur", "id <> 0"))
    End Sub

#End Region

#Region "Phase 2:Categories and SousCategories"


    ''' <summary>
    ''' Leaves out id 0 rows from the category, sub-category and category link tables.
    ''' </summary>
    Private Sub DSPhase2_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSPhase2.BeforeFill
        e.Filter.Add(New FilterCondition(Me.DSPhase2, "Categorie", "id <> 0"))
        e.Filter.Add(New FilterCondition(Me.DSPhase2, "SousCategorie", "id <> 0"))
        e.Filter.Add(New FilterCondition(Me.DSPhase2, "CatGam", "id <> 0"))
        e.Filter.Add(New FilterCondition(Me.DSPhase2, "CatGri", "id <> 0"))
    End Sub

#End Region

#Region "Phase 3:Models"

    ''' <summary>
    ''' Leaves out id 0 rows from the model and model criteria tables.
    ''' </summary>
    Private Sub DSPhase3_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSPhase3.BeforeFill
        e.Filter.Add(New FilterCondition(Me.DSPhase3, "Model", "id <> 0"))
        e.Filter.Add(New FilterCondition(Me.DSPhase3, "Mod_crit", "id <> 0"))
    End Sub

#End Region

#Region "Phase 4: Articles"

    ''' <summary>
    ''' Single-key tables are filtered on id; the two link tables below are filtered on both keys.
    ''' </summary>
    Private Sub DSPhase4_BeforeFill(ByVal sender As Object, ByVal e As C1.Data.FillEventArgs) Handles DSPhase4.BeforeFill
        e.Filter.Add(New FilterCondition(Me.DSPhase4, "Article", "id <> 0"))
        e.Filter.Add(New FilterCondition(Me.DSPhase4, "Taille", "id <> 0"))
        e.Filter.Add(New FilterCondition(Me.DSPhase4, "Couleur", "id <> 0"))
        e.Filter.Add(New FilterCondition(Me.DSPhase4, "Grille", "id <> 0"))
        e.Filter.Add(New FilterCondition(Me.DSPhase4, "Gamme", "id <> 0"))
        ' A link row is loaded only when neither of its keys is zero.
        e.Filter.Add(New FilterCondition(Me.DSPhase4, "Gri_Tail", "idGri <> 0 and idTail <> 0"))
        e.Filter.Add(New FilterCondition(Me.DSPhase4, "Gam_Coul", "idGam <> 0 and idCoul <> 0"))
    End Sub

#End Region
End Class
