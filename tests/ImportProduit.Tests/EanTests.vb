Imports ImportProduit.My

Public Class EanTests
    ''' <summary>
    ''' Ten fields in the TenColumnSettings order: {0} is the EAN and {1} the size.
    ''' </summary>
    Private Const Robe As String = "ROBE1;ROBES;ETE;FOURN A;COTON;{0};ROUGE;{1};10,00;25,00"

    Private Shared Function Codes() As List(Of String)
        ' The LEFT JOINs keep articles whose model or size id matches no row, showing an empty
        ' name for them.
        Return Query("SELECT m.nom, t.nom, a.codeB FROM Article a LEFT JOIN Model m ON m.id = a.idMod LEFT JOIN Taille t ON t.id = a.idTail ORDER BY a.codeB")
    End Function

    ''' <summary>
    ''' Builds the code expected for the article of the given size: "20000" (the EANPrefix used
    ''' below) followed by the article id padded to 7 digits, giving 12 digits, then the EAN-13
    ''' check digit.
    ''' </summary>
    Private Shared Function Generated(ByVal size As String) As String
        Dim code As String = "20000" & Query("SELECT a.id FROM Article a JOIN Taille t ON t.id = a.idTail WHERE t.nom = '" & size & "'").Single().PadLeft(7, "0"c)
        Dim sum As Integer = 0
        For i As Integer = 0 To 11
            ' AscW - 48 turns a digit character into its value. Digits at even indexes weigh 1 and
            ' those at odd indexes weigh 3. For 400638133393 the weighted sum is 89.
            sum += (AscW(code(i)) - 48) * If(i Mod 2 = 0, 1, 3)
        Next
        ' The outer Mod 10 turns 10 into 0 when the sum is a multiple of 10. For the sum 89: (10 -
        ' 9) Mod 10 = 1, giving 4006381333931.
        Return code & (10 - sum Mod 10) Mod 10
    End Function

    <Fact>
    Public Sub TwelveDigitCodesAreCompletedWithTheirCheckDigit()
        TenColumnSettings()
        MySettings.Default.AutoComputeEANChar = True
        ' The first line has 12 digits and must be completed; the second is already a valid
        ' 13-digit code.
        Dim file As String = WriteFile(String.Format(Robe, "400638133393", "S"), String.Format(Robe, "4006381333948", "M"))
        Using app As New AppSession("-f", file)
            Assert.Equal("Import réussi: 2 articles ont été importés.", app.Import())
        End Using
        Assert.Equal({"ROBE1|S|4006381333931", "ROBE1|M|4006381333948"}, Codes())
    End Sub

    <Fact>
    Public Sub InvalidCodesAreReplacedFromThePrefixAndListed()
        TenColumnSettings()
        MySettings.Default.AutoComputeInvalidEAN = True
        MySettings.Default.EANPrefix = 20000
        Dim csv As String = IO.Path.Combine(Windows.Forms.Application.StartupPath, "ModifsEAN.csv")
        ' Deleted first, so the lines checked below come only from this import.
        IO.File.Delete(csv)
        ' Three codes: one valid, one invalid ("123") and one empty.
        Dim file As String = WriteFile(String.Format(Robe, "4006381333931", "S"), String.Format(Robe, "123", "M"), String.Format(Robe, "", "L"))
        Using app As New AppSession("-f", file)
            Assert.Equal("Import réussi: 3 articles ont été importés.", app.Import())
            Assert.Equal(": La liste des codes EAN modifiés se trouve dans le fichier: " & Windows.Forms.Application.StartupPath & "\ModifsEAN.csv", app.Answer())
        End Using
        ' Both replacements come from the prefix and the new article's id. Generated is called
        ' after the import because the id is only known then.
        Assert.Equal({"L|" & Generated("L"), "M|" & Generated("M"), "S|4006381333931"}, Query("SELECT t.nom, a.codeB FROM Article a JOIN Taille t ON t.id = a.idTail ORDER BY t.nom"))
        ' Only "123" is listed, as old code then new code. The empty code of size L is replaced
        ' without a line in the file.
        Assert.Equal({"123;" & Generated("M")}, IO.File.ReadAllLines(csv))
    End Sub

    <Fact>
    Public Sub DuplicatesOfTheFileStopTheImportOrAreSkipped()
        TenColumnSettings()
        Dim file As String = WriteFile(String.Format(Robe, "4006381333931", "S"), String.Format(Robe, "4006381333931", "M"))
        Using app As New AppSession("-f", file)
            Assert.Equal("Erreurs de format: Des erreurs se sont produites durant la phase 1 de l'analyse des données:" & vbLf &
                         "La ligne 2 contient un code EAN identique à la ligne 1" & vbCrLf, app.Import())
            ' The duplicate error stops the import before any article is written.
            Assert.Equal({"0"}, Query("SELECT COUNT(*) FROM Article"))
            ' With duplicates skipped, the same finding becomes a warning and only the first line
            ' is imported.
            app.Run(Sub() app.Form.chkSkipDuplicates.Checked = True)
            Assert.Equal("Avertissements: Certaines données peuvent poser problème. Cliquez sur continuer pour démarrer l'importation ou sur Annuler pour stopper le processus." & vbLf &
                         "La ligne 2 contient un code EAN identique à la ligne 1" & vbCrLf, app.Import())
            Assert.Equal("Import réussi: 1 articles ont été importés.", app.Answer())
        End Using
        Assert.Equal({"ROBE1|S|4006381333931"}, Codes())
    End Sub

    <Fact>
    Public Sub CodesAlreadyInTheDatabaseStopTheImportOrAreSkipped()
        TenColumnSettings()
        ' An article already holding the first line's EAN. Its ids of 0 match no model or size, so
        ' it lists with empty names.
        Query("INSERT INTO Article (code, codeB, idMod, idCoul, idTail) VALUES (500, '4006381333931', 0, 0, 0)")
        Dim file As String = WriteFile(String.Format(Robe, "4006381333931", "S"), String.Format(Robe, "4006381333948", "M"))
        Using app As New AppSession("-f", file)
            Assert.Equal("Erreurs de contenu: Des erreurs se sont produites durant la phase 2 de l'analyse des données:" & vbLf &
                         "La ligne 1 contient un code EAN déjà existant dans la base: 4006381333931" & vbCrLf, app.Import())
            app.Run(Sub() app.Form.chkSkipExisting.Checked = True)
            Assert.Equal("Avertissements: Certaines données peuvent poser problème. Cliquez sur continuer pour démarrer l'importation ou sur Annuler pour stopper le processus." & vbLf &
                         "La ligne 1 a été sautée, elle contient un code EAN déjà existant dans la base: 4006381333931" & vbCrLf, app.Import())
            Assert.Equal("Import réussi: 1 articles ont été importés.", app.Answer())
        End Using
        ' The existing article is untouched and only the M line is added.
        Assert.Equal({"||4006381333931", "ROBE1|M|4006381333948"}, Codes())
    End Sub

    <Fact>
    Public Sub CodesAlreadyInTheDatabaseAreOverwritten()
        TenColumnSettings()
        Dim file As String = WriteFile(String.Format(Robe, "4006381333931", "S"))
        Using app As New AppSession("-f", file)
            Assert.Equal("Import réussi: 1 articles ont été importés.", app.Import())
            IO.File.WriteAllLines(file, {"PULL2;PULLS;HIVER;FOURN B;LAINE;4006381333931;BLEU;L;20,50;49,90"})
            ' With the old EAN removed, the new line takes 4006381333931 and the earlier ROBE1
            ' article keeps its row under another code.
            app.Run(Sub() app.Form.chkRemoveOldEAN.Checked = True)
            Assert.Equal("Import réussi: 1 articles ont été importés.", app.Import())
        End Using
        Assert.Equal({"PULL2|L|4006381333931", "ROBE1|S|6666660000015"}, Codes())
    End Sub
End Class
