Public Class frmLimparLivro

    ''' <summary>
    ''' mnuLimparLivro_Click não reinicia limparLivro: cada vez que o diálogo aparece o flag volta a
    ''' False, e só OK o põe em True.
    ''' </summary>
    Private Sub frmLimparLivro_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        If Me.Visible = True Then
            ModuloLivro.limparLivro = False
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ModuloLivro.limparLivro = True
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        ModuloLivro.limparLivro = False
        Me.Close()
    End Sub

End Class
