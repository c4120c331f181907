''' <summary>
''' Form that fills TextBox1 with Define.G_NOM_MENBER_MESSAGE when it loads and closes itself when
''' Button1 is clicked.
''' </summary>
Public Class NonMember

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Me.Close()

    End Sub

    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged

    End Sub

    Private Sub NonMember_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        TextBox1.Text = Define.G_NOM_MENBER_MESSAGE
    End Sub
End Class
