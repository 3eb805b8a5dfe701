Option Compare Text
Public Class frmSerialAtual

    ''' <summary>
    ''' The serial is shown read-only but selectable, so it can be copied to the client machines
    ''' (frmEntrarSerial, menu Serial/Serial Atual).
    ''' </summary>
    Private Sub frmSerialAtual_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        txtSerial.Text = strNumeroSerial
        lblNomeEmpresa.Text = strNomeEmpresa
        lblDiaExpira.Text = Format(diaExpira, "dd/MM/yyyy")
    End Sub

    Private Sub btnFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFechar.Click
        Me.Close()
    End Sub

End Class
