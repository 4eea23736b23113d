Imports ImportProduit.My

''' <summary>
''' Tests of the checks made before anything is written: format errors stop the import, warnings can
''' be continued, and input errors on the form are refused until they are corrected.
''' </summary>
Public Class CheckTests
    <Fact>
    Public Sub FileErrorsAreListedAndNothingIsWritten()
        TenColumnSettings()
        Dim file As String = WriteFile("ROBE1;ROBES;ETE;FOURN A;COTON;4006381333931;ROUGE;S;10,00;25,00",
                                       "ROBE1;ROBES;ETE;FOURN A;COTON;4006381333948;ROUGE;M;10,00",
                                       "PULL2;PULLS;HIVER;FOURN B;LAINE;4006381333955;BLEU;L;dix;49,90")
        Using app As New AppSession("-f", file)
            ' The heading ends with vbLf, and each reported line ends with vbCrLf.
            Assert.Equal("Erreurs de format: Des erreurs se sont produites durant la phase 1 de l'analyse des données:" & vbLf &
                         "La ligne 2 contient 9 élements au lieu de 10 attendus" & vbCrLf &
                         "La ligne 3 contient un prix d'achat invalide" & vbCrLf, app.Import())
        End Using
        ' FournMag keeps one row: the store that the fresh database already holds.
        ' CountMagGivesTheNumberOfStores counts 2 after inserting a single store.
        Assert.Equal({"0|0|1"}, Query("SELECT (SELECT COUNT(*) FROM Model), (SELECT COUNT(*) FROM Article), (SELECT COUNT(*) FROM FournMag)"))
    End Sub

    <Fact>
    Public Sub WarningsCanBeContinuedAndGoToTheLog()
        TenColumnSettings()
        ' A purchase price of 0 only raises a warning, not a format error.
        Dim file As String = WriteFile("ROBE1;ROBES;ETE;FOURN A;COTON;4006381333931;ROUGE;S;0;25,00")
        Using app As New AppSession("-f", file)
            Assert.Equal("Avertissements: Certaines données peuvent poser problème. Cliquez sur continuer pour démarrer l'importation ou sur Annuler pour stopper le processus." & vbLf &
                         "La ligne 1 contient un prix d'achat à 0" & vbCrLf, app.Import())
            ' Once the warning is answered, the import goes on and writes the line.
            Assert.Equal("Import réussi: 1 articles ont été importés.", app.Answer())
        End Using
        Assert.Equal({"4006381333931|0.00|25.00"}, Query("SELECT codeB, dernierPA, pv FROM Article"))
        ' Warnings are also written to a log whose path is the imported file's path with ".log"
        ' appended.
        Assert.Equal("La ligne 1 contient un prix d'achat à 0" & vbCrLf, IO.File.ReadAllText(file & ".log"))
    End Sub

    <Fact>
    Public Sub CheckAndSaveRefusesBadEntriesThenSavesAndShowsTheFirstLine()
        TenColumnSettings()
        ' NoPV with AutoPV means the file has no sale price column and the price is computed from
        ' the purchase price, so the file has 9 fields.
        MySettings.Default.NoPV = True
        MySettings.Default.AutoPV = True
        Dim file As String = WriteFile("ROBE1;ROBES;ETE;FOURN A;COTON|LONG;4006381333931;ROUGE;S;10,00")
        Using app As New AppSession("-f", file)
            app.Run(Sub()
                        ' Colour at position 1 collides with the model's position 1.
                        app.Form.tbMarge.Value = 3.5D
                        app.Form.tbCoulPos.Text = "1"
                    End Sub)
            app.Click(app.Form.btCheckAndSave)
            Assert.Equal("Erreur de saisie: Les positions des éléments présents doivent être toutes différentes.", app.Answer())
            app.Run(Sub() app.Form.tbCoulPos.Text = "7")
            ' With every store removed, the next check refuses to create articles.
            Query("DELETE FROM FournMag")
            app.Click(app.Form.btCheckAndSave)
            Assert.Equal("Erreur de saisie: Vous devez avoir au moins un magasin défini pour créer des articles.", app.Answer())
            ' A new MySettings reads the stored values, so the margin typed into the form is not
            ' saved while the checks fail.
            Assert.NotEqual(3.5D, New MySettings().MargePA)

            Query("INSERT INTO FournMag (type, raison_sociale) VALUES (2, 'MAGASIN')")
            app.Click(app.Form.btCheckAndSave)
            ' The computed sale price is the purchase price times the margin: 10.00 × 3.5 = 35.00,
            ' formatted as currency. The criteria are shown exactly as read, separator included.
            Assert.Equal(String.Join(Environment.NewLine, "Validation des positions: Voici les valeurs de la première ligne de données.", "",
                                     "Modèle: ROBE1", "Catégorie: ROBES", "Sous catégorie: ETE", "Fournisseur: FOURN A", "Critère: COTON|LONG",
                                     "Code EAN: 4006381333931", "Couleur: ROUGE", "Taille: S", String.Format("Prix achat: {0:c}", 10.0),
                                     String.Format("Prix vente calculé: {0:c}", 35.0), "", "Appuyez sur OK si les valeurs sont valides.", ""), app.Answer())
            ' Once every check passes, the margin typed into the form is saved.
            Assert.Equal(3.5D, New MySettings().MargePA)
        End Using
    End Sub

    <Fact>
    Public Sub EmptiedBoxesAreAcceptedAndTheMissingPositionIsReported()
        ' Fresh settings with no column positions at all, so only the emptied boxes and the saved
        ' empty size position are in play.
        FreshSettings()
        MySettings.Default.NoPV = True
        MySettings.Default.AutoPV = True
        ' As saved by a run that ended with that box empty.
        MySettings.Default.TaillePos = ""
        Using app As New AppSession("-f", WriteFile("a;b"))
            app.Run(Sub()
                        app.Form.tbCoulPos.Text = ""
                        app.Form.tbMarge.Text = ""
                        app.Form.tbModelPos.Text = ""
                    End Sub)
            ' Emptied boxes pass the controls' own validation; the missing position is only caught
            ' by the check button.
            Assert.True(app.Read(Function() app.Form.ValidateChildren()))
            app.Click(app.Form.btCheckAndSave)
            Assert.Equal("Erreur de saisie: Vous devez définir la position de tous les éléments marqués comme présents.", app.Answer())
        End Using
    End Sub
End Class
