Option Compare Text
Public Class frmSenhaCheck

    ''' <summary>
    ''' arrSenha is global, so it starts at {0,0,0} on each showing; only a correct password sets
    ''' it to {1,1,1}. Cancel or closing the window leaves {0,0,0}.
    ''' </summary>
    Private Sub frmSenhaCheck_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        arrSenha.SetValue(0, 0)
        arrSenha.SetValue(0, 1)
        arrSenha.SetValue(0, 2)
        txtSenha.Text = String.Empty
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' ValidaSenha2 shows "Senha inválida." itself; the dialog stays open for another try.
        If ValidaSenha2(CodificarSenha(txtSenha.Text)) Then
            arrSenha.SetValue(1, 0)
            arrSenha.SetValue(1, 1)
            arrSenha.SetValue(1, 2)
            Me.Close()
        Else
            txtSenha.Text = String.Empty
            txtSenha.Focus()
        End If
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

End Class
