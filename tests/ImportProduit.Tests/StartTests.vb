Imports System.Threading
Imports ImportProduit.My

Public Class StartTests
    <Fact>
    Public Sub StartShowsTheSavedSettingsAndTheFileOfTheCommandLine()
        FreshSettings()
        ' The unreachable server makes the start-up connection check disable Start. With fresh
        ' settings, Start is enabled.
        MySettings.Default.DBServer = "127.0.0.1,1"
        MySettings.Default.ItemSeparator = "|"
        MySettings.Default.ModelPos = "3"
        ' The path given with "-f" lands in the file box as is.
        Using app As New AppSession("-f", "/tmp/produits.txt")
            Assert.Equal("/tmp/produits.txt", app.Read(Function() app.Form.tbWorkingFile.Text))
            Assert.Equal("|", app.Read(Function() app.Form.tbItemSep.Text))
            Assert.Equal("3", app.Read(Function() app.Form.tbModelPos.Text))
            Assert.False(app.Read(Function() app.Form.btStart.Enabled))
        End Using
    End Sub

    <Fact>
    Public Sub HelpOpensTheHelpFileBesideTheProgram()
        FreshSettings()
        Dim help As String = IO.Path.Combine(IO.Path.GetDirectoryName(GetType(frmImport).Assembly.Location), "ImportProduit.chm")
        ' The help file must sit beside the program's assembly and start with the bytes ITSF.
        Assert.Equal("ITSF", System.Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(help), 0, 4))
        Using app As New AppSession()
            app.Run(Sub() app.Form.btHelp.PerformClick())
            ' F1 is sent through the form's protected OnKeyDown, called by reflection.
            app.Run(Sub() app.Form.GetType().GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(app.Form, {New KeyEventArgs(Keys.F1)}))
            ' After both ways of asking for help, the window is still shown.
            Assert.True(app.Read(Function() app.Form.Visible))
        End Using
    End Sub
End Class
