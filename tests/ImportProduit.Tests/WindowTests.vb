Imports ImportProduit.My

Public Class WindowTests
    <Fact>
    Public Sub BrowseOffersTheImportFilesAndPutsTheChosenFileInTheBox()
        FreshSettings()
        Dim file As String = WriteFile("a;b")
        Using app As New AppSession()
            app.Click(app.Form.btBrowseFile)
            ' The file dialog is found among the open forms by its type name once it is visible.
            Dim dialog As Form = AppSession.WaitFor(Function() app.Read(Function() Application.OpenForms.Cast(Of Form).FirstOrDefault(
                Function(f) f.Visible AndAlso f.GetType().FullName = "System.Windows.Forms.CommonDialog+DialogForm")))
            Dim filter As String = app.Read(Function() app.Form.OpenFileDialog1.Filter)
            app.Run(Sub()
                        ' The path is typed into the editable combo box and Open is pressed.
                        dialog.Controls.OfType(Of ComboBox)().Single(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = file
                        dialog.Controls.OfType(Of Button)().Single(Function(b) b.Text = "Open").PerformClick()
                    End Sub)
            ' The wait ends when the dialog is hidden: the function gives Nothing while the dialog
            ' is visible.
            AppSession.WaitFor(Function() If(app.Read(Function() dialog.Visible), Nothing, dialog), 10)
            ' The part of the filter after the first "|" is the file pattern list.
            Assert.Equal("*.txt;*.prn;*.csv", filter.Split("|"c)(1))
            Assert.Equal(file, app.Read(Function() app.Form.tbWorkingFile.Text))
        End Using
    End Sub

    <Fact>
    Public Sub QuitterClosesTheWindowAndSavesTheSettings()
        FreshSettings()
        Using app As New AppSession()
            ' A change made on the window, which must survive closing it.
            app.Run(Sub() app.Form.chkConvertUpper.Checked = True)
            app.Click(app.Form.btExit)
            ' The wait ends once the window is disposed or hidden.
            AppSession.WaitFor(Function() If(app.Form.IsDisposed OrElse Not app.Form.Visible, app.Form, Nothing), 20)
        End Using
        ' The next start reads them back: the settings only read by the window keep their values.
        Dim saved As New MySettings()
        Assert.Equal({";", "|", Server}, {saved.ItemSeparator, saved.CritSeparator, saved.DBServer})
        Assert.Equal({True, True, False}, {saved.ConvertToUpper, saved.NoLong, saved.AutoPV})
    End Sub

    <Fact>
    Public Sub TheFieldsFollowTheAbsentAndOptionBoxes()
        FreshSettings()
        Using app As New AppSession()
            Dim f As frmImport = app.Form
            ' Each function reads the states on the window's thread through app.Read.
            Dim article = Function() app.Read(Function() New Boolean() {
                f.gbArtInfo.Enabled, f.chkNoArtCode.Checked, f.chkNoEAN.Checked, f.chkNoCoul.Checked, f.chkNoTail.Checked, f.chkNoPA.Checked, f.chkNoPV.Checked, f.chkNoPAM.Checked})
            Dim colour = Function() app.Read(Function() New Boolean() {f.tbCoulPos.ReadOnly, f.tbCoulDef.ReadOnly, f.chkAllowEmptyColor.Enabled})
            Dim price = Function() app.Read(Function() New Boolean() {f.gbCalculPV.Enabled, f.tbMarge.Enabled, f.UcArrondi1.Enabled})

            ' By default the colour position is editable, the default box is read-only and empty
            ' colours can be allowed.
            Assert.Equal({False, True, True}, colour())
            app.Run(Sub() f.chkNoCoul.Checked = True)
            ' With no colour column, the position box locks, the default box opens and allowing
            ' empty colours is disabled.
            Assert.Equal({True, False, False}, colour())

            ' The sale price calculation is only enabled with no sale price column. Margin and
            ' rounding follow AutoPV.
            Assert.Equal({False, False, False}, price())
            app.Run(Sub() f.chkNoPV.Checked = True)
            Assert.Equal({True, False, False}, price())
            app.Run(Sub() f.chkAutoPV.Checked = True)
            Assert.Equal({True, True, True}, price())
            app.Run(Sub() f.chkAutoPV.Checked = False)
            Assert.Equal({True, False, False}, price())
            app.Run(Sub() f.chkNoPA.Checked = True)
            ' Without a purchase price column there is nothing to compute from, so the whole
            ' calculation is disabled.
            Assert.Equal({False, False, False}, price())

            app.Run(Sub()
                        f.chkNoPA.Checked = False
                        f.chkNoArt.Checked = True
                    End Sub)
            ' Marking no article disables the article group and checks every "absent" box in it.
            Assert.Equal({False, True, True, True, True, True, True, True}, article())
            app.Run(Sub() f.chkNoArt.Checked = False)
            ' Unchecking it enables the article group again.
            Assert.True(app.Read(Function() f.gbArtInfo.Enabled))
        End Using
    End Sub
End Class
