Imports ImportProduit.My

Public Class ImportTests
    <Fact>
    Public Sub ImportWritesModelsArticlesAndTheirLinks()
        TenColumnSettings()
        ' The third supplier is written in lower case in the file.
        Dim file As String = WriteFile("ROBE1;ROBES;ETE;FOURN A;COTON|LONG;4006381333931;ROUGE;S;10,00;25,00",
                                       "ROBE1;ROBES;ETE;FOURN A;COTON|LONG;4006381333948;ROUGE;M;10,00;25,00",
                                       "PULL2;PULLS;HIVER;fourn b;LAINE;4006381333955;BLEU;L;20,50;49,90")
        Using app As New AppSession("-f", file)
            Assert.Equal("Import réussi: 3 articles ont été importés.", app.Import())
        End Using
        ' The store comes first, then the suppliers as type 1, in file order and in upper case
        ' even without ConvertToUpper.
        Assert.Equal({"2|MAGASIN", "1|FOURN A", "1|FOURN B"}, Query("SELECT type, raison_sociale FROM FournMag ORDER BY id"))
        ' Criteria are split on "|" into separate rows and joined back here with commas.
        Assert.Equal({"PULL2|HIVER|PULLS|FOURN B|LAINE", "ROBE1|ETE|ROBES|FOURN A|COTON,LONG"}, Query(ModelsWithCriteria))
        Assert.Equal({"ROBE1|4006381333931|ROUGE|S|10.00|25.00", "ROBE1|4006381333948|ROUGE|M|10.00|25.00", "PULL2|4006381333955|BLEU|L|20.50|49.90"},
                     Query(Articles))
        ' Each category gets a range GA_ holding its colours and a grid GR_ holding its sizes.
        Assert.Equal({"GA_PULLS|BLEU", "GA_ROBES|ROUGE"}, Query("SELECT g.nom, c.nom FROM Gam_Coul gc JOIN Gamme g ON g.id = gc.idGam JOIN Couleur c ON c.id = gc.idCoul ORDER BY g.nom"))
        Assert.Equal({"GR_PULLS|L", "GR_ROBES|M", "GR_ROBES|S"}, Query("SELECT g.nom, t.nom FROM Gri_Tail gt JOIN Grille g ON g.id = gt.idGri JOIN Taille t ON t.id = gt.idTail ORDER BY g.nom, t.nom"))
        ' Sizes are ranked in the grid in the order they appear, so S is 1 and M is 2.
        Assert.Equal({"GR_PULLS|1", "GR_ROBES|1,2"}, Query("SELECT g.nom, group_concat(gt.rang) FROM Gri_Tail gt JOIN Grille g ON g.id = gt.idGri GROUP BY g.nom ORDER BY g.nom"))
    End Sub
End Class
