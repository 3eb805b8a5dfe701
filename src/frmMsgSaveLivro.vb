Public Class frmMsgSaveLivro

    ''' <summary>
    ''' Reset first so each showing starts from False; only NÃO Sair sets saveMsg to True.
    ''' </summary>
    Private Sub frmMsgSaveLivro_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '
        'reinicia o flag saveMsg na variável do Módulo.
        ModuloLivro.saveMsg = False
        '
        'Sai da rotina se a solicitação foi para não mostrar
        'a mesna mensagem
        If Me.chkMostrarMsg.Checked = True Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' SAIR discards the unposted edits: both datasets lose their rows and tables, and saveMsg
    ''' stays False.
    ''' </summary>
    Private Sub btnContinuar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnContinuar.Click
        '
        'Limpar as variáveis dSet !!

        '' Limpar o dSet de entradas
        If dSetEntrada.Tables.Count > 0 Then
            If dSetEntrada.Tables(0).Rows.Count > 0 Then
                dSetEntrada.Tables(0).Rows.Clear()
            End If
        End If
        ' After this Tables.Count is 0; the guards above only keep Tables(0) from being read on an
        ' empty collection.
        dSetEntrada.Tables.Clear()

        '' Limpar o dSet de saídas
        If dSetSaida.Tables.Count > 0 Then
            If dSetSaida.Tables(0).Rows.Count > 0 Then
                dSetSaida.Tables(0).Rows.Clear()
            End If
        End If
        dSetSaida.Tables.Clear()
        '
        'Define o flag saveMsg na variável do Módulo.
        ModuloLivro.saveMsg = False
        '
        Me.Close()
    End Sub

    Private Sub btnNaoContinuar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNaoContinuar.Click
        ModuloLivro.saveMsg = True
        Me.Close()
    End Sub

    Private Sub chkMostrarMsg_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMostrarMsg.CheckedChanged

        '=== não é usado ! ===
    End Sub

End Class
