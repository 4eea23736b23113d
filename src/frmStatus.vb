''' <summary>
''' A small window that shows a status line and a progress bar; the importing form sets the text,
''' resets the maximum and steps the bar.
''' </summary>
Public Class frmStatus

    Private Sub frmStatus_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblStatus.Text = ""
    End Sub

    Public Sub ChangeStatus(ByVal txt As String)
        lblStatus.Text = txt
    End Sub

    Public Sub ResetAdvancement(ByVal max As Integer)
        pbStatus.Value = 0
        pbStatus.Maximum = max
    End Sub

    Public Sub PerformStep()
        pbStatus.PerformStep()
    End Sub
End Class
