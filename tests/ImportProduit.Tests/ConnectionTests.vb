Imports ImportProduit.My

Public Class ConnectionTests
    <Fact>
    Public Sub VerifySaysTheConnectionWorksAndEnablesStart()
        FreshSettings()
        Using app As New AppSession()
            ' Start is disabled first, so the assertion proves that a successful check enables it.
            app.Run(Sub() app.Form.btStart.Enabled = False)
            app.Click(app.Form.btTestDB)
            Assert.Equal("Connexion: Vos paramètres de connexion sont définis correctement.", app.Answer())
            Assert.True(app.Read(Function() app.Form.btStart.Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub VerifyShowsTheErrorAndDisablesStartWhenTheServerDoesNotAnswer()
        FreshSettings()
        Using app As New AppSession()
            Assert.True(app.Read(Function() app.Form.btStart.Enabled))
            ' "host,port" syntax aims the connection at port 1, where no server answers.
            app.Run(Sub() app.Form.tbServer.Text = "127.0.0.1,1")
            app.Click(app.Form.btTestDB)
            Assert.StartsWith("Connexion: Erreur de connexion à la base:" & vbCrLf, app.Answer())
            Assert.False(app.Read(Function() app.Form.btStart.Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub CountMagGivesTheNumberOfStores()
        FreshSettings()
        ' The fresh database already holds one store, so one more insert makes the expected count
        ' 2.
        Query("INSERT INTO FournMag (type, raison_sociale) VALUES (2, 'SECOND MAGASIN')")
        Using proc As New cProcExec(ConnectionString(), "CountMag")
            ' The output parameter is read back after Exec.
            proc.AddParam("count", 0, ParameterDirection.Output)
            proc.Exec()
            Assert.Equal(2, proc.GetIntParamValue("count"))
        End Using
    End Sub
End Class
