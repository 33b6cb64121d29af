Public Class FrSetting
    ''' <summary>
    ''' TextBox1 to TextBox7 show Setting(1) to Setting(7); ComboBox1 holds the report mode of
    ''' Setting(0) as its index.
    ''' </summary>
    Private Sub FrSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ComboBox1.SelectedIndex = Val(Setting(0))
        For i As Integer = 1 To 7
            Me.Controls("TextBox" & i).Text = Setting(i)
        Next
    End Sub

    ''' <summary>
    ''' OK writes the fields back and saves them to Set.dat; キャンセル leaves Setting() as it was.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Setting(0) = ComboBox1.SelectedIndex.ToString
        For i As Integer = 1 To 7
            Setting(i) = Trm(Me.Controls("TextBox" & i).Text)
        Next
        SaveData()
    End Sub
End Class
