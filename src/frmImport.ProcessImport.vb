' Writes an already parsed import into the database as one transaction, in four phases. Each phase
' fills a C1 data set, adds the rows that are missing and saves them. The phases handle suppliers,
' criteria, sizes and lengths and colours; then categories with their gamme and grids, and the
' sub-categories; then models with their criteria links; and last the articles, through the
' AddArticle and UpdateEAN stored procedures. The form-level hash tables come in keyed by name,
' and each phase leaves them or the DB hashes holding database ids that later phases look up, so
' the phases must run in this order. A conflict aborts with a message and a rollback; otherwise
' the work is committed, statistics are updated and the renamed models and rebuilt EAN codes are
' written to files beside the executable.
Imports C1.Data
Imports System.Data.SqlClient

Partial Public Class frmImport
    Inherits System.Windows.Forms.Form


    Private Sub ProcessImport()
        ' The status bar is reset and then driven by SetStatus(text, count) before each loop, with
        ' PerformStep once per key, so each progress bar matches the size of the hash being saved.
        ResetStatus(0)
        SetStatus("Sauvegarde des données")
        'First, start a connection
        Using newConnection As New System.Data.SqlClient.SqlConnection(GetCxString)
            ' The C1 schema's first connection carries the transaction. Every error exit below
            ' calls RollbackTransaction on it, and the only commits are at the no-article exit and
            ' after the articles.
            Dim newCx As C1.Data.SchemaObjects.Connection = schemaDef.Schema.Connections(0)
            Dim dv As New C1DataView()
            Dim row As C1DataRow = Nothing
            Dim i As Integer, i2 As Integer
            ' coulId and tailId stay at -1 unless the no-colour or no-size option is checked, in
            ' which case they receive the id of the default colour or size.
            Dim coulId As Integer = -1
            Dim tailId As Integer = -1
            ' This counts new models up to the no-article exit, and is then reset to count new
            ' articles.
            Dim modifCount As Integer = 0

            Try
                'Start a transaction
                newCx.ConnectionString = GetCxString
                ' The connection string is set before Open so the schema connection points at the
                ' same database as GetCxString.
                newCx.Open()
                newCx.BeginTransaction()

                '*******************************************************************
                ' PHASE 1 : Sauvegarde des informations fournisseurs et filtres
                '*******************************************************************

                SetStatus("Récupération des données fournisseur")
                ' Phase 1 tables are loaded once; the single view dv is then pointed at each table
                ' in turn by changing TableName, and Sort is set to the column that Find searches.
                DSPhase1.Fill()

                dv.DataSet = DSPhase1

                SetStatus("Sauvegarde des données fournisseur", fournHash.Count)
                dv.TableName = "FournMag"
                dv.Sort = "raison_sociale"
                ' Only names not found are added, with type 1. A name found with type 1 is reused
                ' as it stands.
                For Each k As String In fournHash.Keys
                    PerformStep()
                    If dv.Find(k) < 0 Then
                        row = dv.AddNew()
                        row("type") = 1
                        row("raison_sociale") = k
                        row.EndEdit()
                    ElseIf CInt(dv(dv.Find(k))("type")) <> 1 Then
                        ' A name matching a FournMag row of another type aborts the whole import,
                        ' since suppliers, shops and clients share the raison_sociale column.
                        HideStatus()
                        MessageBox.Show("Erreur: fournisseur " & k & ": Un magasin ou un client existe déjà dans la base sous ce nom", "Erreur d'import", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        newCx.RollbackTransaction()
                        Exit Sub
                    End If
                Next
                ' Update saves the new suppliers so that their ids can be read back below.
                DSPhase1.Update()

                'Fill the hash with the id
                For i = 0 To dv.Count - 1
                    ' Every row in the view is written into the hash, not only the imported names.
                    ' Afterwards fournHash maps each loaded FournMag name to its id, and phase 3
                    ' reads supplier ids from it.
                    fournHash(CStr(dv(i)("raison_sociale"))) = CInt(dv(i)("id"))
                Next
                dv.Sort = ""

                SetStatus("Sauvegarde des critères", critHash.Count)
                dv.TableName = "Critere"
                dv.Sort = "nom"
                ' Criteria that already exist are kept, and only new names are added. The same
                ' add-if-missing pattern is used for sizes and colours below.
                For Each k As String In critHash.Keys
                    PerformStep()
                    If dv.Find(k) < 0 Then
                        row = dv.AddNew()
                        row("nom") = k
                        row.EndEdit()
                    End If
                Next
                DSPhase1.Update()
                'Fill the hash with the id
                For i = 0 To dv.Count - 1
                    ' From here on, critHash(name) yields the criterion id that phase 3 stores in
                    ' Mod_Crit.
                    critHash(CStr(dv(i)("nom"))) = CInt(dv(i)("id"))
                Next

                SetStatus("Sauvegarde des tailles et des longueurs", tailLongHash.Count)
                dv.TableName = "Taille"
                For Each k As String In tailLongHash.Keys
                    PerformStep()
                    If dv.Find(k) < 0 Then
                        row = dv.AddNew()
                        row("nom") = k
                        row.EndEdit()
                    End If
                Next

                DSPhase1.Update()
                'Fill the hash with the id. We use tailLongHash table for both sizes and length
                For i = 0 To dv.Count - 1
                    ' Sizes and lengths share the Taille table, so one hash resolves both
                    ' modKeys(5) and modKeys(6) in phase 4.
                    tailLongHash(CStr(dv(i)("nom"))) = CInt(dv(i)("id"))
                Next
                ' With the no-size option, tailId takes the id of the default size (cut as
                ' FillStructure cuts it).
                If chkNoTail.Checked Then tailId = CInt(tailLongHash(Strings.Left(tbTailDef.Text.Trim, maxTailLongLength)))

                SetStatus("Sauvegarde des couleurs", coulHash.Count)
                dv.TableName = "Couleur"
                For Each k As String In coulHash.Keys
                    PerformStep()
                    If dv.Find(k) < 0 Then
                        row = dv.AddNew()
                        row("nom") = k
                        row.EndEdit()
                    End If
                Next

                DSPhase1.Update()
                'Fill the hash with the id
                For i = 0 To dv.Count - 1
                    ' After this loop, coulHash holds colour ids, which phase 4 uses for idCoul
                    ' and for the gam_coul links.
                    coulHash(CStr(dv(i)("nom"))) = CInt(dv(i)("id"))
                Next
                ' With the no-colour option, coulId takes the id of the default colour.
                If chkNoCoul.Checked Then coulId = CInt(coulHash(Strings.Left(tbCoulDef.Text.Trim, maxCoulLength)))

                '*******************************************************************
                ' PHASE 2 : Sauvegarde des categories d'articles
                '*******************************************************************

                SetStatus("Récupération des données catégories")
                DSPhase2.Fill(False)
                ' Phase 2 reuses dv on the category data set. dv2Gam and dv2GriC are sorted on
                ' idcat so that Find(catId) returns a gamme or grid of a category.
                dv.DataSet = DSPhase2

                SetStatus("Sauvegarde des catégories", catHash.Count)
                Dim dv2Gam As New C1DataView
                Dim dv2GriC As New C1DataView
                Dim rowGRL As C1DataRow = Nothing
                dv2Gam.DataSet = DSPhase2
                dv2Gam.TableViewName = "CatGam"
                dv2GriC.DataSet = DSPhase2
                dv2GriC.TableViewName = "CatGri"
                dv.TableName = "Categorie"
                dv2Gam.Sort = "idcat"
                dv2GriC.Sort = "idcat"

                For Each k As String In catHash.Keys
                    PerformStep()
                    ' Each category is added unconditionally, and a duplicate name is detected by
                    ' the ConstraintException below instead of by a prior Find.
                    row = dv.AddNew()
                    row("nom") = k
                    row("idtva") = 0
                    Try
                        row.EndEdit()
                        ' Note: le lien entre dv et ses dataview doit etre fait AVANT d'appeler EndEdit
                        ' sinon il y a une ConstraintException (NotNullerror has not been set for this field)
                        ' On cree la GA
                        Dim rowGam As C1DataRow = dv2Gam.AddNew()
                        rowGam("nom") = "GA_" & k
                        ' The child rows take the category's id from the parent row before Update.
                        rowGam("idCat") = row("id")
                        rowGam.EndEdit()
                        ' Et les grilles de la categorie
                        Dim rowGRC As C1DataRow = dv2GriC.AddNew()
                        rowGRC("nom") = "GR_" & k
                        rowGRC("idCat") = row("id")
                        rowGRC.EndEdit()
                        ' A third grid, named with the GRL_ prefix, is created only when the
                        ' import has a length column. That prefix is how the catch branch later
                        ' tells length grids from size grids.
                        If orderLong <> NOTPRESENT Then
                            rowGRL = dv2GriC.AddNew()
                            rowGRL("nom") = "GRL_" & k
                            rowGRL("idCat") = row("id")
                            rowGRL.EndEdit()
                        End If
                        ' Update runs per category, so the ids read into CatInfo are those the
                        ' rows carry after saving.
                        DSPhase2.Update()
                        ' Put the object in the database cat hash table
                        If orderLong <> NOTPRESENT Then
                            DBCatHash(k) = New CatInfo(CInt(row("id")), CInt(rowGam("id")), CInt(rowGRC("id")), CInt(rowGRL("id")))
                        Else
                            ' Without a length column, CatInfo gets 0 as the length grid id, and
                            ' phase 3 then leaves idGri2 unset.
                            DBCatHash(k) = New CatInfo(CInt(row("id")), CInt(rowGam("id")), CInt(rowGRC("id")), 0)
                        End If

                    Catch ex As ConstraintException
                        ' Si le nom de la cat existe la contrainte [uni_cat] fait une erreur
                        row.Delete()

                        ' The duplicate row is deleted first, then the existing category is
                        ' located by name to reuse its id.
                        i = dv.Find(k)
                        Dim catId As Integer = CInt(dv(i)("id"))
                        Dim gamId As Integer, griCId As Integer, griLId As Integer

                        ' An existing category must already have a gamme; without one the import
                        ' cannot link colours, so it stops and rolls back.
                        i2 = dv2Gam.Find(catId)
                        ' Si y'a pas de gamme pour cette cat, on a un probleme
                        If i2 < 0 Then
                            HideStatus()
                            MessageBox.Show("Erreur: catégorie " & k & " trouvée sans aucune gamme associée", "Erreur d'import", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            newCx.RollbackTransaction()
                            Exit Sub
                        End If
                        gamId = CInt(dv2Gam(i2)("id"))
                        ' Without a length column, the first grid found for the category is taken
                        ' as its size grid.
                        If orderLong = NOTPRESENT Then
                            ' On cherche une grille taille
                            i2 = dv2GriC.Find(catId)
                            If i2 < 0 Then
                                HideStatus()
                                MessageBox.Show("Erreur: catégorie " & k & " trouvée sans aucune grille associée", "Erreur d'import", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                newCx.RollbackTransaction()
                                Exit Sub
                            End If
                            griCId = CInt(dv2GriC(i2)("id"))
                            griLId = 0
                        Else
                            ' On cherche une grille longueur et une grille taille
                            dv2GriC.RowFilter = "idCat = " & catId & " and nom like 'GRL_*'"
                            ' The filter keeps only this category's grids whose name starts with
                            ' GRL_, and the first one is used as the length grid.
                            If dv2GriC.Count = 0 Then
                                HideStatus()
                                MessageBox.Show("Erreur: catégorie " & k & " trouvée sans aucune grille de longueur associée", "Erreur d'import", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                newCx.RollbackTransaction()
                                Exit Sub
                            End If
                            griLId = CInt(dv2GriC(0)("id"))
                            ' The size grid is the first of the category's grids whose name does
                            ' not start with GRL_.
                            dv2GriC.RowFilter = "idCat = " & catId & " and nom not like 'GRL_*'"
                            If dv2GriC.Count = 0 Then
                                HideStatus()
                                MessageBox.Show("Erreur: catégorie " & k & " trouvée sans aucune grille de taille associée", "Erreur d'import", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                newCx.RollbackTransaction()
                                Exit Sub
                            End If
                            griCId = CInt(dv2GriC(0)("id"))
                            ' The filter is cleared so that the next category's Find on dv2GriC
                            ' sees every grid again.
                            dv2GriC.RowFilter = ""
                        End If
                        ' Both branches end with DBCatHash(k) holding category, gamme and grid
                        ' ids, whether the category was new or already present.
                        DBCatHash(k) = New CatInfo(catId, gamId, griCId, griLId)

                    End Try
                Next

                SetStatus("Sauvegarde des sous catégories", sCatHash.Count)
                dv.TableName = "SousCategorie"
                dv.Sort = "nom, idCat"
                For Each k As String In sCatHash.Keys
                    PerformStep()
                    ' On recupere le nom de la categorie sous la categorie et le nom de la catégorie
                    Dim catName As String = k.Substring(0, k.IndexOf(FIELD_SEP))
                    ' A sub-category key is the category name, FIELD_SEP, then the sub-category
                    ' name, split at the first separator. For example, "A" & FIELD_SEP & "B" gives
                    ' category "A" and sub-category "B". The category must already be in DBCatHash
                    ' from the loop above.
                    Dim catId As Integer = CType(DBCatHash(catName), CatInfo).CatId
                    Dim sCatName As String = k.Substring(k.IndexOf(FIELD_SEP) + 1)
                    ' The search uses both name and category id, matching the "nom, idCat" sort,
                    ' so the same sub-category name under two categories gives two rows.
                    i = dv.Find(sCatName, catId)
                    If i < 0 Then
                        row = dv.AddNew()
                        row("nom") = sCatName
                        row("idcat") = catId
                        row.EndEdit()
                        ' Saving each new sub-category at once lets its id be stored in DBSCatHash
                        ' straight away.
                        DSPhase2.Update()
                        DBSCatHash(k) = New SCatInfo(CInt(row("id")), catId)
                    Else
                        DBSCatHash(k) = New SCatInfo(CInt(dv(i)("id")), catId)
                    End If
                Next

                dv.Sort = ""

                '*******************************************************************
                ' PHASE 3 : Sauvegarde des modèles
                '*******************************************************************

                SetStatus("Récupération des données de modèles")
                DSPhase3.Fill()
                dv.DataSet = DSPhase3
                dv.TableName = "Model"
                Dim dv2Crit As New C1DataView()
                dv2Crit.DataSet = DSPhase3
                dv2Crit.TableName = "Mod_Crit"

                SetStatus("Sauvegarde des modèles", modelHash.Count)
                ' Models are matched on name, sub-category id and supplier id, the three columns
                ' of this sort.
                dv.Sort = "nom, idScat, idFourn"
                Dim modKeys() As String, noFourn As Integer, sCatId As Integer, modId As Integer
                For Each k As String In modelHash.Keys
                    PerformStep()
                    ' The model key fields are: 0 model name, 1 sub-category name, 2 category
                    ' name, 3 supplier name.
                    modKeys = k.Split(CChar(FIELD_SEP))
                    ' The sub-category key is rebuilt in category-then-sub-category order, which
                    ' is the reverse of the model key's field order, to match DBSCatHash's keys.
                    sCatId = CType(DBSCatHash(modKeys(2) & FIELD_SEP & modKeys(1)), SCatInfo).SCatId
                    noFourn = CInt(fournHash(modKeys(3)))
                    i = dv.Find(modKeys(0), sCatId, noFourn)

                    If i < 0 Then
                        ' Add a new model
                        row = dv.AddNew()
                        row("nom") = modKeys(0)
                        row("idSCat") = sCatId
                        row("idFourn") = noFourn
                        ' A new model takes the category's size grid as idGri1 and, when lengths
                        ' are imported, its length grid as idGri2.
                        row("idGri1") = CType(DBCatHash(modKeys(2)), CatInfo).GriTId
                        If orderLong <> NOTPRESENT Then row("idGri2") = CType(DBCatHash(modKeys(2)), CatInfo).GriLId
                        row("observations") = CType(DBModHash(k), ModInfo).observation
                        row("visible") = True
                        row.EndEdit()
                        modId = CInt(row("id"))
                        ' Only new models are counted; an existing model is updated but not
                        ' counted.
                        modifCount += 1
                    Else
                        ' Erase the criterias already set (cause update based on the name)
                        modId = CInt(dv(i)("id"))
                        ' For an existing model, all its Mod_Crit rows are deleted before the
                        ' criteria are added again below, so the import replaces the model's
                        ' criteria instead of merging them.
                        dv2Crit.RowFilter = "idMod=" & modId
                        While dv2Crit.Count <> 0
                            dv2Crit(0).Delete()
                        End While
                        dv2Crit.RowFilter = ""
                    End If
                    ' The criteria string is split on the first character of tbCritSep. Empty
                    ' pieces, such as those from a trailing or doubled separator, are skipped.
                    For Each s As String In CType(DBModHash(k), ModInfo).criteres.Split(CChar(tbCritSep.Text))
                        If s.Length = 0 Then Continue For
                        Dim rowCrit As C1DataRow = dv2Crit.AddNew()
                        ' Each criterion name was saved in phase 1, so critHash returns its id
                        ' here.
                        rowCrit("idCrit") = CInt(critHash(s))
                        rowCrit("idMod") = modId
                        rowCrit.EndEdit()
                    Next

                    ' Update runs per model, saving the model row and its criteria rows together.
                    DSPhase3.Update()

                    ' If the id taken before Update was negative, it is read again from the new
                    ' row after Update.
                    If modId < 0 Then modId = CInt(row("id"))

                    ' The model, size grid, length grid and gamme ids are cached on ModInfo, where
                    ' phase 4 reads them for every article of this model.
                    CType(DBModHash(k), ModInfo).modId = modId
                    CType(DBModHash(k), ModInfo).griTId = CType(DBCatHash(modKeys(2)), CatInfo).GriTId
                    If orderLong <> NOTPRESENT Then CType(DBModHash(k), ModInfo).griLId = CType(DBCatHash(modKeys(2)), CatInfo).GriLId
                    CType(DBModHash(k), ModInfo).gamId = CType(DBCatHash(modKeys(2)), CatInfo).GamId
                Next
                dv.Sort = ""

                '*******************************************************************
                ' PHASE 4 : Sauvegarde des articles
                '*******************************************************************

                SetStatus("Récupération des données d'articles")
                DSPhase4.Fill()

                ' Don't remove following line. As it does the right link between 
                ' the DataSet and the view, it avoids a NotNullError (don't know why)
                dv.DataSet = DSPhase4
                ' The gam_coul and gri_tail views are sorted on both key columns so that
                ' Find(gamme or grid id, colour or size id) tests whether a link exists.
                Dim dvGamCoul As New C1DataView()
                Dim dvGrilleTaille As New C1DataView()
                dvGamCoul.DataSet = DSPhase4
                dvGrilleTaille.DataSet = DSPhase4

                dvGamCoul.TableName = "gam_coul"
                dvGrilleTaille.TableName = "gri_tail"
                dvGamCoul.Sort = "idGam, idCoul"
                dvGrilleTaille.Sort = "idGri, idTail"

                ' Setup grilles (if no size column in import)
                If orderTail = NOTPRESENT Then
                    SetStatus("Finalisation")
                    ' With no size column, every grid loaded in the grille table gets the default
                    ' size at rank 1 if it is not linked already.
                    dv.TableName = "grille"
                    For i = 0 To dv.Count - 1
                        If dvGrilleTaille.Find(dv(i)("id"), tailId) < 0 Then
                            row = dvGrilleTaille.AddNew
                            row("idGri") = dv(i)("id")
                            row("idTail") = tailId
                            row("rang") = 1
                            row.EndEdit()
                        End If
                    Next
                    DSPhase4.Update()
                End If

                ' Setup gammes (if no color column in import)
                If orderCoul = NOTPRESENT Then
                    ' With no colour column, every gamme loaded in the gamme table is linked to
                    ' the default colour if it is not linked already.
                    dv.TableName = "gamme"
                    For i = 0 To dv.Count - 1
                        If dvGamCoul.Find(dv(i)("id"), coulId) < 0 Then
                            row = dvGamCoul.AddNew
                            row("idGam") = dv(i)("id")
                            row("idCoul") = coulId
                            row.EndEdit()
                        End If
                    Next
                    DSPhase4.Update()
                End If
                
                ' With the no-article option, the transaction is committed right after the models
                ' and grids. The articles, the EAN file and the statistics update are skipped, and
                ' the message reports the number of new models.
                If chkNoArt.Checked Then
                    newCx.CommitTransaction()
                    HideStatus() ' On met ca là pour avoir moins de latence si on evite de creer un article
                    MessageBox.Show(modifCount & " modèles ont été importés.", "Import réussi", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                ' Finally, save Articles
                SetStatus("Sauvegarde des articles", artHash.Count)
                modifCount = 0
                
                ' Both procedures run on the schema connection and its transaction, so article
                ' inserts commit or roll back with the data set updates.
                Using cpExec As New cProcExec("AddArticle", newCx.DbConnection, newCx.DbTransaction), cpEAN As New cProcExec("UpdateEAN", newCx.DbConnection, newCx.DbTransaction)
                    ' Parameters are declared once with default values. Those whose column is
                    ' absent from the import are never changed below and keep these defaults for
                    ' every article, for example pam stays -1 and idArt stays 0.
                    cpExec.AddParam("idArt", 0L, ParameterDirection.Input)
                    cpExec.AddParam("idMod", 0, ParameterDirection.Input)
                    cpExec.AddParam("idCoul", 0, ParameterDirection.Input)
                    cpExec.AddParam("idTail", 0, ParameterDirection.Input)
                    cpExec.AddParam("idLong", DBNull.Value, ParameterDirection.Input)
                    cpExec.AddParam("dernierPA", 0D, ParameterDirection.Input)
                    cpExec.AddParam("pv", 0D, ParameterDirection.Input)
                    cpExec.AddParam("pvs", 0D, ParameterDirection.Input)
                    ' The bar code parameters are declared with a length of 15.
                    cpExec.AddParam("codeB", "", 15, ParameterDirection.Input)
                    cpExec.AddParam("pam", -1D, ParameterDirection.Input)
                    cpExec.AddParam("id", 0L, ParameterDirection.InputOutput)

                    cpEAN.AddParam("id", 0L, ParameterDirection.Input)
                    cpEAN.AddParam("code", "", 15, ParameterDirection.Input)

                    ' The prefix is read once and passed to BuildEAN for every automatically
                    ' generated EAN.
                    Dim EANPrefix As String = CStr(tbEANPrefix.Value)

                    For Each k As String In artHash.Keys
                        PerformStep()

                        ' On recupere le modele, la categorie + sous cat + fourn, la couleur, taille et longueur
                        modKeys = k.Split(CChar(FIELD_SEP))

                        ' On cherche le modele dans la table
                        Dim ai As ArtInfo = CType(artHash(k), ArtInfo)
                        ' The article key holds the model key in fields 0 to 3, then colour (4),
                        ' size (5) and length (6), so the first four fields find the ModInfo saved
                        ' in phase 3.
                        Dim mi As ModInfo = CType(DBModHash(modKeys(0) & FIELD_SEP & modKeys(1) & FIELD_SEP & modKeys(2) & FIELD_SEP & modKeys(3)), ModInfo)
                        cpExec.ChangeParamValue("idMod", mi.modId, False)
                        If orderArt <> NOTPRESENT Then cpExec.ChangeParamValue("idArt", ai.code, False)
                        If orderPA <> NOTPRESENT Then cpExec.ChangeParamValue("dernierPA", ai.PA, False)
                        If orderPAM <> NOTPRESENT Then cpExec.ChangeParamValue("pam", ai.PAM, False)

                        ' On verifie si on utilise un PV ou un PV global
                        If orderPV <> NOTPRESENT Then
                            ' A price column in the import wins. Otherwise, with autoPV, the price
                            ' is purchase price times marge, passed through the rounding control;
                            ' without autoPV, pv keeps its declared default.
                            cpExec.ChangeParamValue("pv", ai.PV, False)
                        Else
                            If autoPV Then
                                cpExec.ChangeParamValue("pv", UcArrondi1.ComputeValue(ai.PA * marge), False)
                            End If
                        End If

                        If orderEAN <> NOTPRESENT Then cpExec.ChangeParamValue("codeB", ai.EAN, False) 'L'EAN est mis apres

                        ' On cherche si on a une couleur ou une gamme couleur
                        If orderCoul <> NOTPRESENT Then ' On cherche si on a une couleur
                            ' coulHash now returns the colour id saved in phase 1.
                            cpExec.ChangeParamValue("idcoul", coulHash(modKeys(4)), False)
                            ' Ajout manuel dans gam_coul
                            If dvGamCoul.Find(mi.gamId, coulHash(modKeys(4))) < 0 Then
                                ' The colour is linked to the model's gamme only if that pair is
                                ' missing, and the new row is saved later by the final
                                ' DSPhase4.Update.
                                row = dvGamCoul.AddNew
                                row("idGam") = mi.gamId
                                row("idCoul") = coulHash(modKeys(4))
                                Try
                                    row.EndEdit()
                                Catch err As ConstraintException
                                    ' Ok, elle existe pas mais y'a deja un article avec le meme IDModele, Couleur
                                    ' dans l'import, mais pas tout a fait le meme. ceci est traite plus bas
                                    row.Delete()
                                End Try
                            End If
                        Else 'elle existe forcement
                            cpExec.ChangeParamValue("idcoul", coulId, False)
                        End If

                        ' On cherche si on a une taille ou une grille taille
                        If orderTail <> NOTPRESENT Then
                            ' Récupération ou création de la taille
                            cpExec.ChangeParamValue("idtail", tailLongHash(modKeys(5)), False) 'prochaine champs

                            ' ajout manuel dans gri_tail
                            dvGrilleTaille.RowFilter = "idGri=" & mi.griTId
                            ' The rank is one more than the number of sizes already in the grid,
                            ' so a new size goes last. For example, a grid holding 3 sizes gives
                            ' rank 4.
                            i = dvGrilleTaille.Count + 1
                            dvGrilleTaille.RowFilter = ""
                            ' The filter is cleared before Find so that the two-key search runs
                            ' over all gri_tail rows.
                            If dvGrilleTaille.Find(mi.griTId, tailLongHash(modKeys(5))) < 0 Then
                                row = dvGrilleTaille.AddNew
                                row("idGri") = mi.griTId
                                row("idTail") = tailLongHash(modKeys(5))
                                row("rang") = i
                                Try
                                    row.EndEdit()
                                Catch err As ConstraintException
                                    ' Ok elle existe pas mais y'a deja un article avec le meme idModele, Taille et Longueur!!
                                    ' On a donc une erreur, mais ne passez pas a la suite. 
                                    row.Delete()
                                End Try
                            End If
                        Else
                            cpExec.ChangeParamValue("idtail", tailId, False)
                        End If

                        If orderLong <> NOTPRESENT AndAlso modKeys(6).Length <> 0 Then
                            ' Récupération ou création de la longueur
                            cpExec.ChangeParamValue("idlong", tailLongHash(modKeys(6)), False)

                            ' ajout manuel dans gri_tail
                            dvGrilleTaille.RowFilter = "idGri=" & mi.griLId
                            ' Lengths use the model's length grid with the same append-last rank
                            ' rule as sizes.
                            i = dvGrilleTaille.Count + 1
                            dvGrilleTaille.RowFilter = ""
                            If dvGrilleTaille.Find(mi.griLId, tailLongHash(modKeys(6))) < 0 Then
                                row = dvGrilleTaille.AddNew
                                row("idGri") = mi.griLId
                                row("idTail") = tailLongHash(modKeys(6))
                                row("rang") = i
                                Try
                                    row.EndEdit()
                                Catch err As ConstraintException
                                    ' Ok elle existe pas mais y'a deja un article avec le meme idModele, Taille et longueur
                                    row.Delete()
                                End Try
                            End If
                        Else
                            ' A missing length column or an empty length value sends NULL as
                            ' idlong.
                            cpExec.ChangeParamValue("idlong", DBNull.Value, False)
                        End If

                        Try
                            ' After Exec, the id parameter holds the procedure's output, and a
                            ' value above zero is counted as a newly added article.
                            cpExec.Exec()
                            ' An EAN starting with autoEANIdentifier is rebuilt from the new
                            ' article id and the prefix and saved through UpdateEAN.
                            If ai.EAN.StartsWith(autoEANIdentifier) Then
                                Dim artId As Int64 = cpExec.GetLongParamValue("id")
                                ' The first character is removed as the identifier; whatever
                                ' remains is the code from the import file.
                                Dim oldCode As String = ai.EAN.Remove(0, 1)
                                Dim EAN As String = BuildEAN(artId, EANPrefix)
                                cpEAN.ChangeParamValue("id", artId, False)
                                cpEAN.ChangeParamValue("code", EAN, False)
                                cpEAN.Exec()
                                ' Only a non-empty old code is recorded, as an old-to-new pair for
                                ' ModifsEAN.csv.
                                If oldCode.Length <> 0 Then hashEANChanges(oldCode) = EAN
                            End If
                        Catch ex As SqlException
                            ' On distingue 2 cas: erreur EAN ou code déja présent dans la base.
                            If ex.Message.Contains("IX_CodeEAN") Then
                                ' The index name in the server message tells a duplicate EAN from
                                ' a duplicate article code. Each case rolls back with its own
                                ' message.
                                HideStatus()
                                MessageBox.Show(String.Format("Erreur: un article avec des caractéristiques différentes mais le même code EAN ({0}) a été trouvé dans la base", ai.EAN), "Erreur d'import", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                newCx.RollbackTransaction()
                                Exit Sub
                            ElseIf ex.Message.Contains("IX_Article") Then
                                HideStatus()
                                MessageBox.Show(String.Format("Erreur: un article avec des caractéristiques différentes mais le même code ({0}) a été trouvé dans la base", ai.code), "Erreur d'import", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                newCx.RollbackTransaction()
                                Exit Sub
                            Else
                                ' Any other SQL error is passed to the outer Catch, which rolls
                                ' back.
                                Throw ex
                            End If
                        End Try
                        ' Je vérifie si un nouvel article a été ajouté pour compter le nombre d'articles
                        If CLng(cpExec.GetParamValue("id")) > 0 Then modifCount += 1

                    Next
                End Using

                ' The gam_coul and gri_tail rows added during the article loop are saved inside
                ' the transaction. The loop adds such rows only when a colour, size or length
                ' column is present.
                If orderCoul <> NOTPRESENT Or orderTail <> NOTPRESENT Or orderLong <> NOTPRESENT Then DSPhase4.Update()

                If hashEANChanges.Count <> 0 Then
                    Dim sb As New Text.StringBuilder()
                    For Each eanChanged As String In hashEANChanges.Keys
                        sb.AppendLine(eanChanged & ";" & CStr(hashEANChanges(eanChanged)))
                    Next

                    ' Each line is the old code and the new EAN separated by a semicolon; the file
                    ' is overwritten each time.
                    My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\ModifsEAN.csv", sb.ToString, False)
                End If

                ' Enfin, on commit
                SetStatus("Stockage des données")
                ' The commit happens after all data set updates and article inserts, so any
                ' failure before this point leaves the database unchanged.
                newCx.CommitTransaction()
                SetStatus("Opération terminée - Optimisation de la base ...")
                ' Statistics are updated on a separate connection opened from GetCxString, after
                ' the commit.
                Using cpExec As New cProcExec(GetCxString, "sp_updatestats")
                    cpExec.SetExecutionTimeout(240)
                    cpExec.Exec()
                End Using
                HideStatus()
                MessageBox.Show(modifCount & " articles ont été importés.", "Import réussi", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' changedModHash maps each new model name to the old one, and each log line shows
                ' the old name and then the new name.
                If changedModHash.Count <> 0 Then
                    Dim sb As New Text.StringBuilder
                    sb.AppendLine("Afin d'éviter des doublons, certains noms de modèles ont été changés.")
                    sb.AppendLine("Le nom affiché contient le nom du nouveau model, la catégorie, la sous cat et le fournisseur")
                    For Each s As String In changedModHash.Keys
                        sb.AppendLine(CStr(changedModHash(s)) & " a été renommé en " & s)
                    Next
                    My.Computer.FileSystem.WriteAllText(Application.StartupPath & "\ModifsModeles.log", sb.ToString, False)
                    MessageBox.Show("La liste des modèles modifiés se trouve dans le fichier: " & Application.StartupPath & "\ModifsModeles.log")
                End If
                If hashEANChanges.Count <> 0 Then
                    MessageBox.Show("La liste des codes EAN modifiés se trouve dans le fichier: " & Application.StartupPath & "\ModifsEAN.csv")
                End If

            Catch ex As Exception
                ' Any unexpected error rolls back the transaction and shows the full exception
                ' text.
                newCx.RollbackTransaction()
                MessageBox.Show("Erreur lors du stockage des données:" & vbCrLf & ex.ToString)
                HideStatus()
            Finally
                ' The four data sets are cleared on every exit from the Try block, including the
                ' early Exit Sub paths, so the next import reloads them with Fill.
                DSPhase1.Clear()
                DSPhase2.Clear()
                DSPhase3.Clear()
                DSPhase4.Clear()
            End Try
        End Using


    End Sub

End Class
