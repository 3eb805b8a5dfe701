''' <summary>
''' Notice only: it sets no flag and touches no data, and OK just closes it.
''' </summary>
Public Class frmMsgSerial

    Private Sub frmMsgSerial_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'Sai da rotina se a solicitação foi para não mostrar
        'a mesna mensagem
        If Me.chkMostrarMsg.Checked = True Then
            Me.Close()
        End If
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        Me.Close()
    End Sub

End Class
