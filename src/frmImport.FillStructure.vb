' Checks a delimited import file line by line before import, filling shared tables of suppliers,
' categories, subcategories, models, colours, sizes, criteria and articles. Values from the
' per-column default text boxes stand in for columns that are absent. FillStructure reads the
' file, truncates over-long names or records them as errors, and asks the database, through two
' stored-procedure wrappers, whether each EAN already exists. When truncation is on,
' CheckDuplicateAfterCut then rekeys each name table by its truncated name. BuildEAN and
' ComputeEANCheck produce the replacement 13-digit code given to an existing article whose EAN is
' taken over by an imported line.
Imports System.Text
Imports Microsoft.VisualBasic.FileIO

Partial Public Class frmImport
    Inherits System.Windows.Forms.Form

#Region " Class-level declarations "

    ''' <summary>
    ''' Also sizes the nomFourn output parameter of GetArtGeneralInfo, so the truncation limit and
    ''' the database field width stay the same.
    ''' </summary>
    Private Const maxFournLength As Int32 = 32
    Private Const maxCritLength As Int32 = 30
    ''' <summary>
    ''' Shared by sizes and lengths, because both kinds of value go into the single tailLongHash
    ''' table.
    ''' </summary>
    Private Const maxTailLongLength As Int32 = 10

#End Region

#Region "Structure Filling"
    ''' <summary>
    ''' Returns True only when no error text was collected and any warnings were accepted by the
    ''' user. Each name table is keyed by the name as read and holds the first line number where it
    ''' appeared; default values are stored with 0 instead.
    ''' </summary>
    Private Function FillStructure() As Boolean
        Dim lineNum As Int32
        Dim artKey, modelStr, sCatStr, catStr, critStr, nomFourn, nomMod, nomCrit, nomCol, nomTail, EANStr, nomLong, combStr As String
        ' Local name sets used only for the truncation collision check at the end; the other
        ' tables filled here are declared outside this method, so their contents stay available
        ' after it returns.
        Dim sCatNameHash, modNameHash As Hashtable
        ' errString blocks the import, and this includes the AVERTISSEMENT length messages.
        ' warnString only lists lines skipped for an existing EAN, which the user may accept.
        Dim errString, warnString As New StringBuilder
        Dim idArt As Int64
        Dim cpArtInfo, cpEAN As cProcExec

        sCatStr = tbScatDef.Text.Trim
        nomFourn = tbFournDef.Text.Trim.ToUpper
        critStr = String.Empty
        nomCol = tbCoulDef.Text.Trim
        nomTail = tbTailDef.Text.Trim
        nomLong = String.Empty
        EANStr = String.Empty
        sCatNameHash = New Hashtable
        modNameHash = New Hashtable

        SetStatus("Vérification des données. Phase 2")
        ' An absent column means every line reuses one default, so that value is length-checked
        ' once here and registered before the loop, already truncated if cutting is on.
        If orderFourn = NOTPRESENT Then
            If nomFourn.Length > maxFournLength Then
                If chkCutToMaxLength.Checked Then
                    nomFourn = nomFourn.Substring(0, maxFournLength)
                Else
                    errString.AppendFormat("AVERTISSEMENT: Le nom du fournisseur ({0}) a une taille qui est supérieure au maximum {1}" & vbNewLine, nomFourn, maxFournLength)
                End If
            End If
            fournHash.Add(nomFourn, 0)
        End If
        If orderCoul = NOTPRESENT Then
            If nomCol.Length > maxCoulLength Then
                If chkCutToMaxLength.Checked Then
                    nomCol = nomCol.Substring(0, maxCoulLength)
                Else
                    errString.AppendFormat("AVERTISSEMENT: Le nom de la couleur ({0}) a une taille qui est supérieure au maximum {1}" & vbNewLine, nomCol, maxCoulLength)
                End If
            End If
            coulHash.Add(nomCol, 0)
        End If
        If orderTail = NOTPRESENT Then
            If nomTail.Length > maxTailLongLength Then
                If chkCutToMaxLength.Checked Then
                    nomTail = nomTail.Substring(0, maxTailLongLength)
                Else
                    errString.AppendFormat("AVERTISSEMENT: Le nom de la taille ({0}) a une taille qui est supérieure au maximum {1}" & vbNewLine, nomTail, maxTailLongLength)
                End If
            End If
            tailLongHash.Add(nomTail, 0)
        End If
        If orderSCat = NOTPRESENT Then
            If sCatStr.Length > maxSCatLength Then
                If chkCutToMaxLength.Checked Then
                    sCatStr = sCatStr.Substring(0, maxSCatLength)
                Else
                    errString.AppendFormat("AVERTISSEMENT: Le nom de la sous catégorie ({0}) a une taille qui est supérieure au maximum {1}" & vbNewLine, sCatStr, maxSCatLength)
                End If
            End If
            sCatNameHash.Add(sCatStr, 0)
        End If

        ' Fields are trimmed by the parser itself, and the separator is whatever text tbItemSep
        ' holds.
        Using tfp As New FileIO.TextFieldParser(tbWorkingFile.Text)
            tfp.Delimiters = New String() {tbItemSep.Text}
            tfp.TextFieldType = FieldType.Delimited
            tfp.TrimWhiteSpace = True
            cpArtInfo = New cProcExec(GetCxString(), "GetArtGeneralInfo")
            ' idArt and codeEAN are InputOutput: the EAN goes in, and the matching article id
            ' comes back out. Only idArt is read from the results.
            cpArtInfo.AddParam("idArt", 0L, ParameterDirection.InputOutput)
            cpArtInfo.AddParam("codeEAN", "", 15, ParameterDirection.InputOutput)
            cpArtInfo.AddParam("nomFourn", "", maxFournLength, ParameterDirection.Output)
            cpArtInfo.AddParam("nomMod", "", maxModelLength, ParameterDirection.Output)
            cpArtInfo.AddParam("nomSCat", "", maxSCatLength, ParameterDirection.Output)
            cpArtInfo.AddParam("nomCat", "", maxCatLength, ParameterDirection.Output)
            cpArtInfo.AddParam("couleur", "", maxCoulLength, ParameterDirection.Output)
            cpArtInfo.AddParam("taille", "", maxTailLongLength, ParameterDirection.Output)
            cpArtInfo.AddParam("longueur", "", maxTailLongLength, ParameterDirection.Output)

            cpEAN = New cProcExec(GetCxString(), "UpdateEAN")
            cpEAN.AddParam("id", 0L, ParameterDirection.Input)
            cpEAN.AddParam("code", "", 15, ParameterDirection.Input)

            Do Until tfp.EndOfData
                Dim fields As String()
                Dim i2 As Int32

                ' Counted before the skip test so that lineNum matches the line numbers stored in
                ' skippedLines and shown in messages; the progress bar also advances for skipped
                ' lines.
                lineNum += 1
                PerformStep()
                fields = tfp.ReadFields
                'verifie si la ligne a ete sautee precedemment
                If skippedLines.Contains(lineNum) Then
                    Continue Do
                End If

                ' Uppercasing happens before any name is used as a key, so table lookups compare
                ' the uppercased text.
                If My.Settings.ConvertToUpper Then
                    'converti tous les champs en majuscules s'il le faut
                    For i2 = 0 To fields.Length - 1
                        fields(i2) = fields(i2).ToUpper
                    Next
                End If

                ' As with the other names below, the key is registered before truncation;
                ' CheckDuplicateAfterCut later replaces long keys with their truncated form.
                nomMod = fields(orderModel)
                If Not modNameHash.ContainsKey(nomMod) Then
                    modNameHash.Add(nomMod, 0)
                End If

                If nomMod.Length > maxModelLength Then
                    If chkCutToMaxLength.Checked Then
                        nomMod = nomMod.Substring(0, maxModelLength)
                    Else
                        errString.AppendFormat("AVERTISSEMENT: La ligne {0} contient un nom de modèle ({1}) dont la taille est supérieure au maximum {2}" & vbNewLine, lineNum, nomMod, maxModelLength)
                    End If
                End If

                catStr = fields(orderCat)
                If Not catHash.ContainsKey(catStr) Then
                    catHash.Add(catStr, lineNum)
                End If
                If catStr.Length > maxCatLength Then
                    If chkCutToMaxLength.Checked Then
                        catStr = catStr.Substring(0, maxCatLength)
                    Else
                        errString.AppendFormat("AVERTISSEMENT: La ligne {0} contient un nom de catégorie ({1}) dont la taille est supérieure au maximum {2}" & vbNewLine, lineNum, catStr, maxCatLength)
                    End If
                End If
                If orderSCat <> NOTPRESENT Then
                    sCatStr = fields(orderSCat)
                    If Not sCatNameHash.ContainsKey(sCatStr) Then
                        sCatNameHash.Add(sCatStr, 0)
                    End If
                    If sCatStr.Length > maxSCatLength Then
                        If chkCutToMaxLength.Checked Then
                            sCatStr = sCatStr.Substring(0, maxSCatLength)
                        Else
                            errString.AppendFormat("AVERTISSEMENT: La ligne {0} contient un nom de sous catégorie ({1}) dont la taille est supérieure au maximum {2}" & vbNewLine, lineNum, sCatStr, maxSCatLength)
                        End If
                    End If
                End If

                ' Pairing category with subcategory makes the same subcategory under two
                ' categories two separate entries, e.g. "SHIRTS" & FIELD_SEP & "SUMMER" versus
                ' "PANTS" & FIELD_SEP & "SUMMER".
                combStr = catStr & FIELD_SEP & sCatStr
                If Not sCatHash.ContainsKey(combStr) Then
                    sCatHash.Add(combStr, lineNum)
                End If

                If orderFourn <> NOTPRESENT Then
                    nomFourn = fields(orderFourn).ToUpper
                    If Not fournHash.ContainsKey(nomFourn) Then
                        fournHash.Add(nomFourn, lineNum)
                    End If
                    If nomFourn.Length > maxFournLength Then
                        If chkCutToMaxLength.Checked Then
                            nomFourn = nomFourn.Substring(0, maxFournLength)
                        Else
                            errString.AppendFormat("AVERTISSEMENT: La ligne {0} contient un nom de fournisseur ({1}) dont la taille est supérieure au maximum {2}" & vbNewLine, lineNum, nomFourn, maxFournLength)
                        End If
                    End If
                End If
                If orderCoul <> NOTPRESENT Then
                    nomCol = fields(orderCoul)
                    If nomCol.Length = 0 Then
                        nomCol = tbCoulDef.Text
                    End If
                    If Not coulHash.ContainsKey(nomCol) Then
                        coulHash.Add(nomCol, lineNum)
                    End If
                    If nomCol.Length > maxCoulLength Then
                        If chkCutToMaxLength.Checked Then
                            nomCol = nomCol.Substring(0, maxCoulLength)
                        Else
                            errString.AppendFormat("AVERTISSEMENT: La ligne {0} contient un nom de couleur ({1}) dont la taille est supérieure au maximum {2}" & vbNewLine, lineNum, nomCol, maxCoulLength)
                        End If
                    End If
                End If

                If orderTail <> NOTPRESENT Then
                    nomTail = fields(orderTail)
                    If nomTail.Length = 0 Then
                        nomTail = tbTailDef.Text
                    End If
                    If Not tailLongHash.ContainsKey(nomTail) Then
                        tailLongHash.Add(nomTail, lineNum)
                    End If
                    If nomTail.Length > maxTailLongLength Then
                        If chkCutToMaxLength.Checked Then
                            nomTail = nomTail.Substring(0, maxTailLongLength)
                        Else
                            errString.AppendFormat("AVERTISSEMENT: La ligne {0} contient un nom de taille ({1}) dont la taille est supérieure au maximum {2}" & vbNewLine, lineNum, nomTail, maxTailLongLength)
                        End If
                    End If
                End If
                ' Lengths share tailLongHash with sizes. An empty length is not registered, and
                ' nomLong then stays "" in the article key.
                If orderLong <> NOTPRESENT Then
                    nomLong = fields(orderLong)
                    If nomLong.Length <> 0 Then
                        If Not tailLongHash.ContainsKey(nomLong) Then
                            tailLongHash.Add(nomLong, lineNum)
                        End If
                        If nomLong.Length > maxTailLongLength Then
                            If chkCutToMaxLength.Checked Then
                                nomLong = nomLong.Substring(0, maxTailLongLength)
                            Else
                                errString.AppendFormat("AVERTISSEMENT: La ligne {0} contient un nom de longueur ({1}) dont la taille est supérieure au maximum {2}" & vbNewLine, lineNum, nomLong, maxTailLongLength)
                            End If
                        End If
                    End If
                End If

                If (orderCrit <> NOTPRESENT) Then
                    critStr = fields(orderCrit)
                    ' Only the first character of tbCritSep is used as the separator. Empty
                    ' pieces, as in "A,,B", are not registered, yet they still pass through the
                    ' length check.
                    For Each nomCrit In critStr.Split(CChar(tbCritSep.Text))
                        If Not critHash.ContainsKey(nomCrit) AndAlso nomCrit.Length <> 0 Then
                            critHash.Add(nomCrit, lineNum)
                        End If
                        If nomCrit.Length > maxCritLength Then
                            If chkCutToMaxLength.Checked Then
                                ' Truncation changes only the loop variable, so ModInfo still
                                ' receives critStr as read.
                                nomCrit = nomCrit.Substring(0, maxCritLength)
                            Else
                                errString.AppendFormat("AVERTISSEMENT: La ligne {0} contient un nom de critère ({1}) dont la taille est supérieure au maximum {2}" & vbNewLine, lineNum, nomCrit, maxCritLength)
                            End If
                        End If
                    Next
                End If

                ' Model identity is name + subcategory + category + supplier, built from the
                ' possibly truncated values. Only the first line of a model sets its ModInfo
                ' criteria and observation.
                modelStr = nomMod & FIELD_SEP & sCatStr & FIELD_SEP & catStr & FIELD_SEP & nomFourn

                'verifie si le modele n'y est pas deja
                If Not modelHash.ContainsKey(modelStr) Then
                    modelHash.Add(modelStr, lineNum)
                    If orderObs = NOTPRESENT Then
                        DBModHash.Add(modelStr, New ModInfo(critStr))
                    Else
                        DBModHash.Add(modelStr, New ModInfo(critStr, fields(orderObs)))
                    End If
                End If

                ' With chkNoArt only models are collected: no article key, no EAN lookup and no
                ' prices.
                If chkNoArt.Checked Then
                    Continue Do
                End If

                artKey = modelStr & FIELD_SEP & nomCol & FIELD_SEP & nomTail & FIELD_SEP & nomLong

                'verifie si l'article est le meme que le precedent, si c'est le cas, met le modele
                ' dans une liste qui sera traitee plus tard avec une case a cocher pour changer le nom du modele
                If artHash.ContainsKey(artKey) Then
                    Dim oldModelStr As String
                    oldModelStr = nomMod
                    While artHash.ContainsKey(artKey)
                        nomMod &= "£"
                        modelStr = nomMod & FIELD_SEP & sCatStr & FIELD_SEP & catStr & FIELD_SEP & nomFourn
                        ' A suffixed model that an earlier duplicate already created is only
                        ' reused here, which keeps modelHash and changedModHash from adding the
                        ' same key twice.
                        If Not modelHash.ContainsKey(modelStr) Then
                            modelHash.Add(modelStr, lineNum)
                            changedModHash.Add(modelStr, oldModelStr)
                            If orderObs = NOTPRESENT Then
                                DBModHash.Add(modelStr, New ModInfo(critStr))
                            Else
                                DBModHash.Add(modelStr, New ModInfo(critStr, fields(orderObs)))
                            End If
                        End If
                        artKey = modelStr & FIELD_SEP & nomCol & FIELD_SEP & nomTail & FIELD_SEP & nomLong
                    End While
                End If

                'cree un enregistrement d'article meme s'il existe
                Dim art As New ArtInfo(lineNum)
                'le code EAN est analyse en premier pour savoir si l'article existe deja
                'au lieu d'essayer d'ajouter l'art plusieurs fois inutilement
                If orderEAN <> NOTPRESENT Then
                    CheckEAN(fields(orderEAN), EANStr)
                    art.EAN = EANStr
                    ' A value starting with "¤" skips the database lookup.
                    If Not EANStr.StartsWith(autoEANIdentifier) Then
                        ' -1 is written in before each call so that the previous line's id is not
                        ' carried over; -1 on return is treated as "no article has this EAN".
                        cpArtInfo.ChangeParamValue("idArt", -1, False)
                        cpArtInfo.ChangeParamValue("codeEAN", EANStr, False)
                        cpArtInfo.Exec()
                        idArt = cpArtInfo.GetLongParamValue("idArt")

                        If idArt <> -1 Then
                            ' Removal takes precedence over skipping. The existing article gets a
                            ' code built from its own id with prefix 666666, which frees the EAN
                            ' for the imported line.
                            If chkRemoveOldEAN.Checked Then
                                'supprime le code EAN existant l'article
                                'on change le debut du code EAN par 666666 pour montrer qu'il a été remplacé
                                Try
                                    cpEAN.ChangeParamValue("id", idArt, False)
                                    cpEAN.ChangeParamValue("code", BuildEAN(idArt, "666666"), False)
                                    cpEAN.Exec()
                                Catch ex As Exception
                                    errString.AppendFormat("La ligne {0} contient un code EAN déjà existant dans la base et qui n'a pas pu être remplacé: {1}" & vbNewLine, lineNum, EANStr)
                                End Try
                            Else
                                If chkSkipExisting.Checked Then
                                    warnString.AppendFormat("La ligne {0} a été sautée, elle contient un code EAN déjà existant dans la base: {1}" & vbNewLine, lineNum, EANStr)
                                    ' A skipped line never reaches artHash, but its model was
                                    ' already registered above.
                                    Continue Do
                                Else
                                    errString.AppendFormat("La ligne {0} contient un code EAN déjà existant dans la base: {1}" & vbNewLine, lineNum, EANStr)
                                End If
                            End If
                        End If
                    End If
                End If

                If orderArt <> NOTPRESENT Then
                    ' This conversion is outside the Try below, so a non-numeric article code is
                    ' not turned into a line message here.
                    art.code = CType(fields(orderArt), Int64)
                End If
                ' All prices share one Try, so a bad PA also leaves PAM and PV unassigned for that
                ' line, and a single message is logged.
                Try
                    If orderPA <> NOTPRESENT Then
                        art.PA = GetDouble(fields(orderPA))
                    End If
                    If orderPAM <> NOTPRESENT Then
                        art.PAM = GetDouble(fields(orderPAM))
                    Else
                        ' PAM is marked NOTPRESENT explicitly, while PA and PV keep whatever the
                        ' ArtInfo constructor gave them.
                        art.PAM = NOTPRESENT
                    End If
                    If orderPV <> NOTPRESENT Then
                        art.PV = GetDouble(fields(orderPV))
                    End If
                Catch ex As Exception
                    errString.AppendFormat("La ligne {0} contient un prix invalide" & vbNewLine, lineNum)
                Finally
                    ' Finally registers the article even when a price fails to parse. artKey is
                    ' unique at this point because of the loop above, so Add cannot hit a
                    ' duplicate key.
                    artHash.Add(artKey, art)
                End Try
            Loop
            cpEAN.Dispose()
            cpArtInfo.Dispose()
        End Using
        ' The collision check runs only when cutting. Without cutting, every over-long name has
        ' already produced an error above.
        If chkCutToMaxLength.Checked Then
            errString.Append(CheckDuplicateAfterCut("fournisseur", fournHash, maxFournLength))
            errString.Append(CheckDuplicateAfterCut("catégorie", catHash, maxCatLength))
            errString.Append(CheckDuplicateAfterCut("sous catégorie", sCatNameHash, maxSCatLength))
            errString.Append(CheckDuplicateAfterCut("modèle", modNameHash, maxModelLength))
            errString.Append(CheckDuplicateAfterCut("couleur", coulHash, maxCoulLength))
            errString.Append(CheckDuplicateAfterCut("taille ou longueur", tailLongHash, maxTailLongLength))
            errString.Append(CheckDuplicateAfterCut("critère", critHash, maxCritLength))
        End If

        ' The Integer length converts to Boolean, so any error text at all stops the import before
        ' warnings are considered.
        If errString.Length Then
            HideStatus()
            Using myFrm As New frmErrorList
                ' The last argument is False here and True for warnings; only the warnings
                ' dialog's result is checked to decide whether to continue.
                myFrm.ShowDialog("Erreurs de contenu", "Des erreurs se sont produites durant la phase 2 de l'analyse des données:", errString.ToString, False)
            End Using
            Return False
        End If

        If warnString.Length Then
            HideStatus()
            Using myFrm As New frmErrorList
                If myFrm.ShowDialog("Avertissements", "Certaines données peuvent poser problème. Cliquez sur continuer pour démarrer l'importation ou sur Annuler pour stopper le processus.", warnString.ToString, True) = Windows.Forms.DialogResult.OK Then
                    ShowStatus()
                    Return True
                Else
                    Return False
                End If
            End Using
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Renames every key longer than maxLength to its truncated form while keeping the stored line
    ''' number. It returns one message per truncated name that lands on a key already in the table.
    ''' Example with maxLength 5: "ABCDEFG" becomes "ABCDE"; a later "ABCDEXY" then collides and is
    ''' reported. Which of the two is reported depends on the Hashtable's enumeration order.
    ''' </summary>
    Private Function CheckDuplicateAfterCut(ByVal typeStr As String, ByRef aHash As Hashtable, ByVal maxLength As Int32) As String
        Dim tmpHash As New Hashtable
        Dim errStr As New StringBuilder
        Dim val As String

        ' Long keys are copied aside first because aHash cannot be modified while its Keys
        ' collection is being enumerated.
        For Each val In aHash.Keys
            If val.Length > maxLength Then
                tmpHash.Add(val, aHash(val))
            End If
        Next
        If tmpHash.Count Then
            For Each val In tmpHash.Keys
                aHash.Remove(val)
                ' A collision can also be with a name that was already short enough, and not only
                ' with another truncated one.
                If aHash.Contains(val.Substring(0, maxLength)) Then
                    errStr.AppendFormat("Le nom de {0} {1} ,coupé à {2} caractères, est identique à un autre nom de {0} qui a été coupé." & vbNewLine, typeStr, val, maxLength)
                Else
                    aHash(val.Substring(0, maxLength)) = tmpHash(val)
                End If
            Next
        End If
        tmpHash.Clear()
        Return errStr.ToString
    End Function

    ''' <summary>
    ''' EAN-13 check digit over the first 12 characters; EAN must have at least 12 characters.
    ''' Characters at 0-based odd positions are weighted 3 and those at even positions 1. Example
    ''' "666666000042": odd positions sum 6+6+6+0+0+2=20, even positions 6+6+6+0+0+4=22, so
    ''' 20*3+22=82, and the check digit is 10-2=8.
    ''' </summary>
    Private Function ComputeEANCheck(ByVal EAN As String) As Int32
        Dim oddVal, evenVal, checkDigit As Integer
        Dim j As Integer

        'calcule la somme des chiffres impairs (on compte à partir du 2eme donc, 1,3,5 etc...)
        For j = 1 To 11 Step 2
            ' Val turns each single character into its digit value.
            oddVal += CInt(Val(EAN.Chars(j)))
        Next

        'calcule la somme des chiffres restant
        For j = 0 To 11 Step 2
            evenVal += CInt(Val(EAN.Chars(j)))
        Next

        'ajoute à l'étape précédente le produit de la somme obtenue par 3
        checkDigit = (oddVal * 3) + evenVal

        'calcule le plus petit nombre qui additionné à l'étape précédente donne un multiple de 10
        If checkDigit Mod 10 = 0 Then
            ' A total already divisible by 10 gives check digit 0; without this case the formula
            ' below would return 10.
            checkDigit = 0
        Else
            checkDigit = 10 - (checkDigit Mod 10)
        End If

        Return checkDigit
    End Function

    ''' <summary>
    ''' Construit un EAN de 12 chiffres à partir du préfixe et de l'identifiant complété par des 0, puis ajoute le chiffre de contrôle
    ''' </summary>
    ''' <param name="id">identifiant de l'article</param>
    ''' <param name="debut">début du code EAN</param>
    ''' <returns>EAN construit</returns>
    Private Function BuildEAN(ByVal id As Int64, ByVal debut As String) As String
        Dim EAN As String

        ' The id is zero-padded so that prefix plus id make 12 digits; BuildEAN(42, "666666")
        ' gives "666666000042" and then "6666660000428". PadLeft never truncates, so the result
        ' has 13 characters only while the id has at most 12 - debut.Length digits.
        EAN = debut & id.ToString.PadLeft(12 - debut.Length, "0"c)
        EAN &= ComputeEANCheck(EAN)
        Return EAN
    End Function
#End Region

End Class
