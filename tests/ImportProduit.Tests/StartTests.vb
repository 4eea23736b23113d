Imports System.Threading
Imports ImportProduit.My

Public Class StartTests
    <Fact>
    Public Sub StartShowsTheSavedSettingsAndTheFileOfTheCommandLine()
        FreshSettings()
        MySettings.Default.DBServer = "127.0.0.1,1"
        MySettings.Default.ItemSeparator = "|"
        MySettings.Default.ModelPos = "3"
        Using app As New AppSession("-f", "/tmp/produits.txt")
            Assert.Equal("/tmp/produits.txt", app.Read(Function() app.Form.tbWorkingFile.Text))
            Assert.Equal("|", app.Read(Function() app.Form.tbItemSep.Text))
            Assert.Equal("3", app.Read(Function() app.Form.tbModelPos.Text))
            Assert.False(app.Read(Function() app.Form.btStart.Enabled))
        End Using
    End Sub
End Class
