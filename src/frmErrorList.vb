''' <summary>
''' Shows an error dialog with a title, description and error text, hiding the OK-only panel when
''' cancelling is allowed and the OK/Cancel panel otherwise.
''' </summary>
Public Class frmErrorList
    Public Function ShowDialog(ByVal titre As String, ByVal description As String, ByVal erreur As String, ByVal allowCancel As Boolean) As DialogResult
        If allowCancel Then
            pnlOK.Visible = False
        Else
            pnlOKCancel.Visible = False
        End If

        Me.Text = titre
        lblDesc.Text = description
        tbError.Text = erreur
        ' Puts the caret at the start, so the error text isn't shown highlighted.
        tbError.Select(0, 0)
        Return MyBase.ShowDialog()
    End Function
End Class
