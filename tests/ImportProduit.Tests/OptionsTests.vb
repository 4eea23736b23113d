Imports System.Globalization
Imports ImportProduit.My

Public Class OptionsTests
    <Fact>
    Public Sub ModelsOnlyImportsModelsWithTheirCriteriaAndNoArticle()
        FreshSettings()
        With MySettings.Default
            ' Only the five model columns have positions, because no article is made.
            .NoArt = True
            .ModelPos = "1" : .CategPos = "2" : .SousCategPos = "3" : .FournPos = "4" : .CritPos = "5"
        End With
        Dim file As String = WriteFile("ROBE1;ROBES;ETE;FOURN A;COTON|LONG",
                                       "ROBE1;ROBES;ETE;FOURN A;COTON|LONG",
                                       "PULL2;PULLS;HIVER;fourn b;LAINE")
        Using app As New AppSession("-f", file)
            ' The repeated ROBE1 line yields one model, so two are counted.
            Assert.Equal("Import réussi: 2 modèles ont été importés.", app.Import())
        End Using
        Assert.Equal({"PULL2|HIVER|PULLS|FOURN B|LAINE", "ROBE1|ETE|ROBES|FOURN A|COTON,LONG"}, Query(ModelsWithCriteria))
        Assert.Equal({"0"}, Query("SELECT count(*) FROM Article"))
    End Sub

    <Fact>
    Public Sub AutomaticSalePriceIsPurchasePriceTimesMarginRounded()
        TenColumnSettings()
        With MySettings.Default
            .NoPV = True : .AutoPV = True : .MargePA = 2.5D
            ' 10.00 × 2.5 = 25, raised to the next price ending in 9, gives 29. 20.50 × 2.5 =
            ' 51.25 gives 59.
            .TypeArrondi = ucArrondi.TypeArrondi.Unite : .SensArrondi = ucArrondi.SensArrondi.Superieur : .UniteArrondi = 9
        End With
        Dim file As String = WriteFile("ROBE1;ROBES;ETE;FOURN A;COTON;4006381333931;ROUGE;S;10,00",
                                       "PULL2;PULLS;HIVER;FOURN A;LAINE;4006381333948;BLEU;L;20,50")
        Using app As New AppSession("-f", file)
            Assert.Equal("Import réussi: 2 articles ont été importés.", app.Import())
        End Using
        Assert.Equal({"ROBE1|4006381333931|ROUGE|S|10.00|29.00", "PULL2|4006381333948|BLEU|L|20.50|59.00"}, Query(Articles))
    End Sub

    <Fact>
    Public Sub AbsentColumnsTakeTheirDefaultsAndObservationsLandInTheModel()
        FreshSettings()
        With MySettings.Default
            ' Colour, size, supplier and sub-category come from the defaults. Observations and the
            ' long column are read from columns 7 and 8.
            .NoCoul = True : .NoTaille = True : .NoFourn = True : .NoSCat = True
            .DefCoul = "NOIR" : .DefTail = "TU" : .DefFourn = "fourn x" : .DefSCat = "TOUT"
            .NoObs = False : .NoLong = False
            .ModelPos = "1" : .CategPos = "2" : .CritPos = "3" : .EANPos = "4" : .PAPos = "5" : .PVPos = "6" : .ObsPos = "7" : .LongPos = "8"
        End With
        ' The sizes and colours are inserted before the import, so the defaults TU and NOIR
        ' already exist.
        Query("INSERT INTO Taille (nom) VALUES ('S'), ('TU'), ('XL')")
        Query("INSERT INTO Couleur (nom) VALUES ('ROUGE'), ('NOIR'), ('BLEU')")
        Dim file As String = WriteFile("ROBE1;ROBES;COTON;4006381333931;10,00;25,00;Nouveau modèle;38",
                                       "PULL2;PULLS;LAINE;4006381333948;20,00;40,00;Hiver;42")
        Using app As New AppSession("-f", file)
            Assert.Equal("Import réussi: 2 articles ont été importés.", app.Import())
        End Using
        ' The default supplier "fourn x" is stored in upper case.
        Assert.Equal({"PULL2|TOUT|PULLS|FOURN X|LAINE", "ROBE1|TOUT|ROBES|FOURN X|COTON"}, Query(ModelsWithCriteria))
        Assert.Equal({"PULL2|Hiver", "ROBE1|Nouveau modèle"}, Query("SELECT nom, observations FROM Model ORDER BY nom"))
        ' Only 38 and 42 are added; TU is reused, so there are 5 sizes.
        Assert.Equal({"5|5"}, Query("SELECT count(*), max(id) FROM Taille"))
        ' No colour is added, because NOIR already exists.
        Assert.Equal({"3|3"}, Query("SELECT count(*), max(id) FROM Couleur"))
        Assert.Equal({"ROBE1|4006381333931|NOIR|TU|10.00|25.00", "PULL2|4006381333948|NOIR|TU|20.00|40.00"}, Query(Articles))
        ' Each category also gets a grid GRL_ with the default size at rank 1 and the long
        ' column's value at rank 2.
        Assert.Equal({"GRL_PULLS|TU|1", "GRL_PULLS|42|2", "GRL_ROBES|TU|1", "GRL_ROBES|38|2", "GR_PULLS|TU|1", "GR_ROBES|TU|1"},
                     Query("SELECT g.nom, t.nom, gt.rang FROM Gri_Tail gt JOIN Grille g ON g.id = gt.idGri JOIN Taille t ON t.id = gt.idTail ORDER BY g.nom, gt.rang"))
        Assert.Equal({"GA_PULLS|NOIR", "GA_ROBES|NOIR"}, Query("SELECT g.nom, c.nom FROM Gam_Coul gc JOIN Gamme g ON g.id = gc.idGam JOIN Couleur c ON c.id = gc.idCoul ORDER BY g.nom"))
    End Sub

    <Fact>
    Public Sub TooLongModelNameStopsInPhase2UnlessCut()
        TenColumnSettings()
        ' The model name has 26 characters, one more than the maximum of 25.
        Dim file As String = WriteFile("CHEMISEMANCHESLONGUESRAYEE;CHEMISES;ETE;FOURN A;COTON;4006381333931;BLANC;M;15,00;39,00")
        Using app As New AppSession("-f", file)
            Dim errors As String = app.Import()
            Assert.StartsWith("Erreurs de contenu: Des erreurs se sont produites durant la phase 2 de l'analyse des données:" & vbLf, errors)
            Assert.Contains("La ligne 1 contient un nom de modèle (CHEMISEMANCHESLONGUESRAYEE) dont la taille est supérieure au maximum 25", errors)
            Assert.Equal({"0"}, Query("SELECT count(*) FROM Model"))

            ' Cutting keeps the first 25 characters, dropping the final "E".
            app.Run(Sub() app.Form.chkCutToMaxLength.Checked = True)
            Assert.Equal("Import réussi: 1 articles ont été importés.", app.Import())
        End Using
        Assert.Equal({"CHEMISEMANCHESLONGUESRAYE|4006381333931|BLANC|M|15.00|39.00"}, Query(Articles))
    End Sub

    <Fact>
    Public Sub ConvertToUpperImportsNamesInUpperCase()
        TenColumnSettings()
        ' The file is entirely in lower case.
        MySettings.Default.ConvertToUpper = True
        Dim file As String = WriteFile("robe1;robes;ete;fourn a;coton|long;4006381333931;rouge;s;10,00;25,00")
        Using app As New AppSession("-f", file)
            Assert.Equal("Import réussi: 1 articles ont été importés.", app.Import())
        End Using
        Assert.Equal({"ROBE1|ETE|ROBES|FOURN A|COTON,LONG"}, Query(ModelsWithCriteria))
        Assert.Equal({"ROBE1|4006381333931|ROUGE|S|10.00|25.00"}, Query(Articles))
    End Sub

    <Fact>
    Public Sub SkippedPositionLeavesAnUnusedColumn()
        TenColumnSettings()
        ' The sale price moves to column 11, leaving column 10 ("note") without a position.
        MySettings.Default.PVPos = "11"
        Dim file As String = WriteFile("ROBE1;ROBES;ETE;FOURN A;COTON;4006381333931;ROUGE;S;10,00;note;25,00")
        Using app As New AppSession("-f", file)
            ' Start is clicked directly because the position check stops before any import
            ' message.
            app.Click(app.Form.btStart)
            Assert.Equal("Erreur de saisie: Les positions doivent se suivre sans qu'il y ait de saut.", app.Answer())

            app.Run(Sub() app.Form.chkAllowSkipPos.Checked = True)
            Assert.Equal("Import réussi: 1 articles ont été importés.", app.Import())
        End Using
        Assert.Equal({"ROBE1|4006381333931|ROUGE|S|10.00|25.00"}, Query(Articles))
    End Sub

    <Fact>
    Public Sub SameModelColourAndSizeTwiceRenamesTheSecondModelAndLogsIt()
        TenColumnSettings()
        Dim file As String = WriteFile("ROBE1;ROBES;ETE;FOURN A;COTON;4006381333931;ROUGE;S;10,00;25,00",
                                       "ROBE1;ROBES;ETE;FOURN A;COTON;4006381333948;ROUGE;S;12,00;29,00")
        Using app As New AppSession("-f", file)
            ' StartupPath is read through the session's Read.
            Dim startup As String = app.Read(Function() System.Windows.Forms.Application.StartupPath)
            Dim log As String = IO.Path.Combine(startup, "ModifsModeles.log")
            ' Deleted before and after, so the log read here comes only from this import.
            IO.File.Delete(log)
            Assert.Equal("Import réussi: 2 articles ont été importés.", app.Import())
            Assert.Equal(": La liste des modèles modifiés se trouve dans le fichier: " & startup & "\ModifsModeles.log", app.Answer())
            ' The second model gets "£" appended. The log joins the new name with the
            ' sub-category, category and supplier, separated by "¤".
            Assert.Contains("ROBE1 a été renommé en ROBE1£¤ETE¤ROBES¤FOURN A", IO.File.ReadAllText(log))
            IO.File.Delete(log)
        End Using
        Assert.Equal({"ROBE1|ETE|ROBES|FOURN A|COTON", "ROBE1£|ETE|ROBES|FOURN A|COTON"}, Query(ModelsWithCriteria))
        Assert.Equal({"ROBE1|4006381333931|ROUGE|S|10.00|25.00", "ROBE1£|4006381333948|ROUGE|S|12.00|29.00"}, Query(Articles))
    End Sub

    <Fact>
    Public Sub DecimalSeparatorOfTheFileReadsPricesOnAFrenchMachine()
        TenColumnSettings()
        ' The prices use "." as decimal separator.
        Dim file As String = WriteFile("ROBE1;ROBES;ETE;FOURN A;COTON;4006381333931;ROUGE;S;10.50;25.90")
        ' Set after the file is written and before the session starts, so the program's threads
        ' use French culture. The Finally block resets it so later tests run without it.
        CultureInfo.DefaultThreadCurrentCulture = New CultureInfo("fr-FR")
        Try
            Using app As New AppSession("-f", file)
                app.Click(app.Form.btStart)
                Assert.StartsWith("Erreur: Erreur de conversion de décimales.", app.Answer())

                ' Naming the file's separator makes the same prices convert.
                app.Run(Sub() app.Form.tbDecimalSep.Text = ".")
                Assert.Equal("Import réussi: 1 articles ont été importés.", app.Import())
            End Using
        Finally
            CultureInfo.DefaultThreadCurrentCulture = Nothing
        End Try
        Assert.Equal({"ROBE1|4006381333931|ROUGE|S|10.50|25.90"}, Query(Articles))
    End Sub
End Class
