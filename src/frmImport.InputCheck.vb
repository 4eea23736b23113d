' Checks an import setup before its data is used, in two stages. CheckPositions reads the column
' positions typed into the form and rejects any that are zero, negative or repeated. Unless gaps
' are allowed, it also rejects positions that do not run without a gap. It stores each position as
' a zero-based field index and keeps the highest position in maxOrder. CheckInputFile relies on
' those indexes and on maxOrder to scan the working file record by record, collecting errors and
' warnings and listing duplicate-EAN records to skip in skippedLines. IsPrice and CheckEAN are its
' per-field tests, and both read form checkboxes that change what counts as valid.
Imports System.IO
Imports System.Text
Imports Microsoft.VisualBasic.FileIO

Partial Public Class frmImport
    Inherits System.Windows.Forms.Form

    Private Function CheckPositions() As Boolean
        ' A box that is read-only takes no part in the checks below and later gets field index -1.
        Dim positionBoxes() As C1.Win.C1Input.C1TextBox = {tbArtPos, tbCoulPos, tbTailPos, tbLongPos, tbModelPos, tbFournPos, tbCatPos, tbSCatPos, tbCritPos, tbEANPos, tbPAPos, tbPAMPos, tbPVPos, tbObsPos}
        Dim currentPos As C1.Win.C1Input.C1TextBox
        Dim currentValue As Integer

        ' posList is rebuilt on every call. Only its keys are read in this code, and
        ' CheckInputFile walks those keys in gap-allowed mode.
        posList.Clear()
        For Each currentPos In positionBoxes
            If Not currentPos.ReadOnly Then
                currentValue = CInt(currentPos.Text)
                If currentValue <= 0 Then
                    MessageBox.Show("Les positions des éléments présents doivent être différentes de 0.", "Erreur de saisie", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                ElseIf posList.Contains(currentValue) Then
                    MessageBox.Show("Les positions des éléments présents doivent être toutes différentes.", "Erreur de saisie", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                Else
                    posList.Item(currentValue) = "coucou"
                End If
            End If
        Next

        ' maxOrder ends as the highest position, which is also the number of fields a record must
        ' have, or at least have when gaps are allowed.
        maxOrder = 0
        For Each currentValue In posList.Keys
            maxOrder = Math.Max(currentValue, maxOrder)
        Next

        ' Every accepted value is positive and distinct, so the count equals the maximum only for
        ' exactly 1..N. For example, 1, 2, 3 pass, while 1, 2, 4 give count 3 against max 4 and
        ' are rejected.
        If chkAllowSkipPos.Checked = False AndAlso posList.Count <> maxOrder Then
            MessageBox.Show("Les positions doivent se suivre sans qu'il y ait de saut.", "Erreur de saisie", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End If

        ' Positions are one-based in the form but used as zero-based field indexes. Position 3
        ' becomes index 2, and a read-only box yields 0 - 1 = -1.
        orderArt = CInt(IIf(tbArtPos.ReadOnly, 0, CInt(tbArtPos.Text))) - 1
        orderCoul = CInt(IIf(tbCoulPos.ReadOnly, 0, CInt(tbCoulPos.Text))) - 1
        orderTail = CInt(IIf(tbTailPos.ReadOnly, 0, CInt(tbTailPos.Text))) - 1
        orderLong = CInt(IIf(tbLongPos.ReadOnly, 0, CInt(tbLongPos.Text))) - 1
        orderModel = CInt(IIf(tbModelPos.ReadOnly, 0, CInt(tbModelPos.Text))) - 1
        orderFourn = CInt(IIf(tbFournPos.ReadOnly, 0, CInt(tbFournPos.Text))) - 1
        orderCat = CInt(IIf(tbCatPos.ReadOnly, 0, CInt(tbCatPos.Text))) - 1
        orderSCat = CInt(IIf(tbSCatPos.ReadOnly, 0, CInt(tbSCatPos.Text))) - 1
        orderCrit = CInt(IIf(tbCritPos.ReadOnly, 0, CInt(tbCritPos.Text))) - 1
        orderObs = CInt(IIf(tbObsPos.ReadOnly, 0, CInt(tbObsPos.Text))) - 1
        orderEAN = CInt(IIf(tbEANPos.ReadOnly, 0, CInt(tbEANPos.Text))) - 1
        orderPA = CInt(IIf(tbPAPos.ReadOnly, 0, CInt(tbPAPos.Text))) - 1
        orderPAM = CInt(IIf(tbPAMPos.ReadOnly, 0, CInt(tbPAMPos.Text))) - 1
        orderPV = CInt(IIf(tbPVPos.ReadOnly, 0, CInt(tbPVPos.Text))) - 1

        Return True
    End Function
    Private Function CheckInputFile() As Boolean
        Dim data As String

        SetStatus("Vérification des données. Phase 1")
        Using workingFileReader As New StreamReader(tbWorkingFile.Text)

            data = workingFileReader.ReadToEnd()
            ' ToUpper makes the reserved-keyword test case-insensitive, so "-divers-" is refused
            ' too. The file is read once in full here and parsed a second time below.
            If data.ToUpper().Contains("-DIVERS-") OrElse data.ToUpper().Contains("-DIV-") Then
                MessageBox.Show(String.Format("Les mots clés <-DIVERS-> et <-DIV>, utilisés dans le fichier d'import sont réservés.{0}Corrigez l'erreur avant de relancer le processus.", vbCrLf), "Erreur de fichier", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End If
        End Using

        Dim currentLineNumber As Integer
        Dim currentOrder As Integer
        Dim currentRef As Int64

        Dim currentFields() As String

        Dim errorLog, warningLog As New StringBuilder
        Dim allRefs As Hashtable
        Dim zeEANCode As String
        Dim allEANCodes As Hashtable

        allRefs = New Hashtable()
        zeEANCode = ""
        allEANCodes = New Hashtable()
        allRefs.Add(CLng(0), 0)
        Using workingFileParser As New TextFieldParser(tbWorkingFile.Text)
            ' Records are split on the separator typed in the form, and whitespace is trimmed from
            ' each field.
            workingFileParser.Delimiters = New String() {tbItemSep.Text}
            workingFileParser.TextFieldType = FieldType.Delimited
            workingFileParser.TrimWhiteSpace = True

            While Not workingFileParser.EndOfData
                ' The counter rises before ReadFields, so malformed records are counted too and
                ' message numbers follow record order.
                currentLineNumber += 1
                Try
                    currentFields = workingFileParser.ReadFields()
                Catch ex As MalformedLineException
                    errorLog.AppendFormat("Erreur de format : {0}{1}", ex.Message, vbCrLf)
                    Continue While
                End Try

                ' With gaps allowed, extra columns may be unused, so only a minimum of maxOrder
                ' fields is required. Otherwise the count must match exactly.
                If chkAllowSkipPos.Checked Then
                    If currentFields.Length < maxOrder Then
                        errorLog.AppendFormat("La ligne {0} contient {1} élements au lieu de {2} attendus{3}", currentLineNumber, currentFields.Length, maxOrder, vbCrLf)
                        Continue While
                    End If
                ElseIf currentFields.Length <> maxOrder Then
                    errorLog.AppendFormat("La ligne {0} contient {1} élements au lieu de {2} attendus{3}", currentLineNumber, currentFields.Length, maxOrder, vbCrLf)
                    Continue While
                End If

                ' Gap-allowed mode checks only the configured positions, converted to zero-based.
                ' The other mode checks every field.
                If chkAllowSkipPos.Checked Then
                    For Each currentOrder In posList.Keys
                        currentOrder -= 1
                        If currentFields(currentOrder).Length = 0 Then
                            ' Not binds to the comparison alone, so each clause fails only when
                            ' the field is that column and its checkbox allows emptiness. Length
                            ' and criterion fields may always be empty.
                            If currentOrder <> orderLong AndAlso currentOrder <> orderCrit AndAlso (Not currentOrder = orderCoul Or chkAllowEmptyColor.Checked = False) _
                                AndAlso (Not currentOrder = orderTail Or chkAllowEmptyTail.Checked = False) _
                                AndAlso (Not currentOrder = orderEAN Or chkAutoReplaceEAN.Checked = False) Then
                                ' At most one empty-field error is logged per record. The record
                                ' is not abandoned, since both branches fall through to the checks
                                ' below.
                                errorLog.AppendFormat("La ligne {0} contient un ou plusieurs éléments vides{1}", currentLineNumber, vbCrLf)
                                GoTo Pass1Next
                            End If
                        End If
                    Next
                Else
                    For currentOrder = 0 To currentFields.Length - 1
                        If currentFields(currentOrder).Length = 0 Then
                            If currentOrder <> orderLong AndAlso currentOrder <> orderCrit AndAlso (Not currentOrder = orderCoul Or chkAllowEmptyColor.Checked = False) _
                                AndAlso (Not currentOrder = orderTail Or chkAllowEmptyTail.Checked = False) _
                                AndAlso (Not currentOrder = orderEAN Or chkAutoReplaceEAN.Checked = False) Then
                                errorLog.AppendFormat("La ligne {0} contient un ou plusieurs éléments vides{1}", currentLineNumber, vbCrLf)
                                Exit For
                            End If
                        End If
                    Next
                End If

Pass1Next:

                ' A record with an unparsable or repeated article number is abandoned here.
                ' allRefs maps each article number to the first line that used it.
                If Not (chkNoArt.Checked Or orderArt = NOTPRESENT) Then
                    Try
                        currentRef = CLng(currentFields(orderArt))
                    Catch ex As Exception
                        errorLog.AppendFormat("La ligne {0} contient un numéro d'article invalide{1}", currentLineNumber, vbCrLf)
                        Continue While
                    End Try

                    If allRefs.ContainsKey(currentRef) Then
                        errorLog.AppendFormat("La ligne {0} contient une référence d'article identique à la ligne {1}{2}", currentLineNumber, allRefs.Item(currentRef), vbCrLf)
                        Continue While
                    Else
                        allRefs.Add(currentRef, currentLineNumber)
                    End If
                End If

                ' The EAN is tested only while articles are enabled, and an invalid code abandons
                ' the record. Codes that CheckEAN produced by auto-replace carry the
                ' autoEANIdentifier prefix and are exempt from the duplicate test.
                If Not chkNoArt.Checked And Not orderEAN = NOTPRESENT Then
                    If CheckEAN(currentFields(orderEAN), zeEANCode) Then
                        If Not zeEANCode.StartsWith(autoEANIdentifier) Then
                            ' Duplicates are looked up by the raw field text, not by the completed
                            ' zeEANCode.
                            If allEANCodes.ContainsKey(currentFields(orderEAN)) Then
                                ' In skip mode a repeat is only a warning, and its line number
                                ' goes to skippedLines. The first occurrence stays registered.
                                If chkSkipDuplicates.Checked Then
                                    warningLog.AppendFormat("La ligne {0} contient un code EAN identique à la ligne {1}{2}", currentLineNumber, allEANCodes.Item(currentFields(orderEAN)), vbCrLf)
                                    skippedLines.Add(currentLineNumber)
                                    Continue While
                                Else
                                    errorLog.AppendFormat("La ligne {0} contient un code EAN identique à la ligne {1}{2}", currentLineNumber, allEANCodes.Item(currentFields(orderEAN)), vbCrLf)
                                    Continue While
                                End If
                            Else
                                allEANCodes.Add(currentFields(orderEAN), currentLineNumber)
                            End If
                        End If
                    Else
                        errorLog.AppendFormat("La ligne {0} contient un code EAN invalide: {1}{2}", currentLineNumber, currentFields(orderEAN), vbCrLf)
                        Continue While
                    End If
                End If

                ' An invalid price is an error but does not abandon the record. A zero price is a
                ' warning unless allowed. GetDouble is reached only after IsPrice succeeds, thanks
                ' to AndAlso.
                If Not (chkNoPA.Checked Or orderPA = NOTPRESENT) Then
                    If Not IsPrice(currentFields(orderPA)) Then errorLog.AppendFormat("La ligne {0} contient un prix d'achat invalide{1}", currentLineNumber, vbCrLf)

                    If IsPrice(currentFields(orderPA)) AndAlso GetDouble(currentFields(orderPA)) = 0 And Not chkAllowPrixAchat0.Checked Then
                        warningLog.AppendFormat("La ligne {0} contient un prix d'achat à 0{1}", currentLineNumber, vbCrLf)
                    End If
                End If

                ' The average purchase price follows the same rules as the purchase price above,
                ' with its own checkbox for allowing zero.
                If Not (chkNoPAM.Checked Or orderPAM = NOTPRESENT) Then
                    If Not IsPrice(currentFields(orderPAM)) Then errorLog.AppendFormat("La ligne {0} contient un prix d'achat moyen invalide{1}", currentLineNumber, vbCrLf)

                    If IsPrice(currentFields(orderPAM)) AndAlso GetDouble(currentFields(orderPAM)) = 0 And Not chkAllowPrixAchatMoyen0.Checked Then
                        warningLog.AppendFormat("La ligne {0} contient un prix d'achat moyen à 0{1}", currentLineNumber, vbCrLf)
                    End If
                End If

                ' The sale price follows the same rules, with its own checkbox for allowing zero.
                If Not (chkNoPV.Checked Or orderPV = NOTPRESENT) Then
                    If Not IsPrice(currentFields(orderPV)) Then errorLog.AppendFormat("La ligne {0} contient un prix de vente invalide{1}", currentLineNumber, vbCrLf)

                    If IsPrice(currentFields(orderPV)) AndAlso GetDouble(currentFields(orderPV)) = 0 And Not chkAllowPrixVente0.Checked Then
                        warningLog.AppendFormat("La ligne {0} contient un prix de vente à 0{1}", currentLineNumber, vbCrLf)
                    End If
                End If
            End While
        End Using

        allRefs.Clear()
        allEANCodes.Clear()

        ' ResetStatus receives the number of records read, malformed ones included.
        ResetStatus(currentLineNumber)

        ' Any error makes the result False after the error list is shown. Warnings alone let the
        ' user choose whether to continue.
        If errorLog.Length = 0 Then
            If warningLog.Length = 0 Then
                Return True
            Else
                HideStatus()

                Using errForm As New frmErrorList()
                    If errForm.ShowDialog("Avertissements", "Certaines données peuvent poser problème. Cliquez sur continuer pour démarrer l'importation ou sur Annuler pour stopper le processus.", warningLog.ToString(), True) = Windows.Forms.DialogResult.OK Then
                        ' On confirmation, the warnings are written to the working file's path
                        ' with ".log" appended, replacing any earlier log.
                        My.Computer.FileSystem.WriteAllText(tbWorkingFile.Text + ".log", warningLog.ToString(), False)

                        ShowStatus()
                        Return True
                    Else
                        Return False
                    End If
                End Using
            End If
        Else
            HideStatus()

            Using errForm As New frmErrorList()
                errForm.ShowDialog("Erreurs de format", "Des erreurs se sont produites durant la phase 1 de l'analyse des données:", errorLog.ToString(), False)
            End Using

            Return False
        End If
    End Function
    ''' <summary>
    ''' A negative value is invalid, and any exception from GetDouble is also treated as invalid.
    ''' </summary>
    Private Function IsPrice(inputNumber As String) As Boolean
        Try
            Return GetDouble(inputNumber) >= 0
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' A 13-digit code is kept as it is. A 12-digit code gets its check digit appended only when
    ''' auto-complete is on. Anything else passes only under auto-replace, as "¤" followed by the
    ''' code it replaces. changedCode is
    ''' left unchanged when False is returned.
    ''' </summary>
    Private Function CheckEAN(initialCode As String, ByRef changedCode As String) As Boolean
        Dim isOK As Boolean

        isOK = False

        ' A non-numeric code skips the length cases and can pass only through auto-replace below.
        If IsNumeric(initialCode) Then
            Select Case initialCode.Length
                ' Without auto-complete, a 12-digit code falls through to the auto-replace
                ' fallback.
                Case 12
                    If chkAutoCompleteEAN.Checked Then
                        changedCode = initialCode & ComputeEANCheck(initialCode)
                        isOK = True
                    End If
                Case 13
                    changedCode = initialCode
                    isOK = True
            End Select
        End If

        ' For example, "12345" with auto-replace on becomes autoEANIdentifier & "12345", which
        ' CheckInputFile recognises by that prefix.
        If Not isOK AndAlso chkAutoReplaceEAN.Checked Then
            changedCode = autoEANIdentifier & initialCode
            isOK = True
        End If

        Return isOK
    End Function
End Class
