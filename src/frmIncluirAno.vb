Public Class frmIncluirAno

    ''' <summary>
    ''' ValidaIncluirAno põe em lblAno o ano a incluir; OK e Cancelar devolvem o DialogResult que
    ''' mnuIncluirAno_Click lê.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
