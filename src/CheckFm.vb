Public Class CheckFm
    Private Sub CheckFm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Label1.Text = Cmt
    End Sub

    ''' <summary>
    ''' はい closes with Yes and deletes; いいえ and any other way of closing keep the message.
    ''' </summary>
    Private Sub CheckFm_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        DelFg = (Me.DialogResult = Windows.Forms.DialogResult.Yes)
    End Sub
End Class
