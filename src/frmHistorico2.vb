Imports FirebirdSql.Data.FirebirdClient
''' <summary>
''' Manages the Historico records of one type, entrada or saida, chosen by rdEntrada, over a
''' Firebird connection. Load fills dSetHistoricoE and dSetHistoricoS and lists the chosen one.
''' Clicking a list item copies its name to txtNomeHistorico, which the include and rename buttons
''' read. All three write buttons go through ExecutarHistorico, and only a successful write triggers
''' AtualizarHistorico, which rebuilds the main form's combos and this list from the re-read
''' DataSets.
''' </summary>
Public Class frmHistorico2

    Private Sub frmHistorico2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Both DataSets must be filled before ListarHistorico runs, because it reads Tables(0) of
        ' whichever type is selected.
        Preencher_dSetHistoricoE()
        Preencher_dSetHistoricoS()
        ListarHistorico()
    End Sub

    ''' <summary>
    ''' lstHistorico mostra os históricos do tipo escolhido, na ordem de dSetHistoricoE/S: o índice
    ''' da lista é o índice da linha no DataSet.
    ''' </summary>
    Private Sub ListarHistorico()
        Dim dTable As DataTable
        ' The name box is cleared along with the list, so after a write or a type switch no stale
        ' name is left for Incluir or Alterar to reuse.
        lstHistorico.Items.Clear()
        txtNomeHistorico.Text = ""
        If rdEntrada.Checked = True Then
            ' If the DataSet has no table yet, the list simply stays empty.
            If dSetHistoricoE.Tables.Count = 0 Then Exit Sub
            dTable = dSetHistoricoE.Tables(0)
        Else
            If dSetHistoricoS.Tables.Count = 0 Then Exit Sub
            dTable = dSetHistoricoS.Tables(0)
        End If
        For i As Integer = 0 To dTable.Rows.Count - 1
            ' Column 2 holds the name. Column 0 of the same row holds the id that
            ' GetIdHistoricoSelecionado reads.
            lstHistorico.Items.Add(Trim(Convert.ToString(dTable.Rows(i).Item(2))))
        Next i
    End Sub

    Private Function GetIdHistoricoSelecionado() As Integer
        If lstHistorico.SelectedIndex < 0 Then
            MsgBox("Selecione um histórico na lista.", MsgBoxStyle.Information, "Histórico...")
            ' 0 means nothing is selected, and btnAlterar and btnExcluir stop when they get it.
            Return 0
        End If
        If rdEntrada.Checked = True Then
            Return CInt(dSetHistoricoE.Tables(0).Rows(lstHistorico.SelectedIndex).Item(0))
        Else
            Return CInt(dSetHistoricoS.Tables(0).Rows(lstHistorico.SelectedIndex).Item(0))
        End If
    End Function

    ''' <summary>
    ''' Depois de uma mudança o frmMainFlow relê dSetHistoricoE/S e refaz cmbHistoricoE/S; a lista
    ''' daqui é refeita dos mesmos DataSets.
    ''' </summary>
    Private Sub AtualizarHistorico()
        frmMainFlow.PreencherCmbHistorico()
        ListarHistorico()
    End Sub

    Private Function ExecutarHistorico(ByVal cmd As FbCommand) As Boolean
        Try
            ' The shared connection is opened only for this one command, and Finally closes it on
            ' both success and failure.
            myConexaoF.Open()
            Dim res As Integer = cmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("ATENÇÃO: Operação NÃO realizada!!" + vbCrLf + "O sistema retornou: -Historico- " + ex.Message, MsgBoxStyle.Critical, "ERRO...")
            Return False
        Finally
            myConexaoF.Close()
        End Try
        ' True means only that no exception was raised. A command that matched no row still
        ' returns True and triggers the refresh.
        Return True
    End Function

    Private Sub rdEntrada_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdEntrada.CheckedChanged
        ' CheckedChanged also fires when rdEntrada is unchecked, so selecting the saida option
        ' rebuilds the list too.
        ListarHistorico()
    End Sub

    Private Sub lstHistorico_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstHistorico.SelectedIndexChanged
        If lstHistorico.SelectedIndex >= 0 Then
            txtNomeHistorico.Text = lstHistorico.SelectedItem.ToString
        End If
    End Sub

    Private Sub btnIncluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnIncluir.Click
        If Trim(txtNomeHistorico.Text) = "" Then
            MsgBox("Digite o nome do histórico.", MsgBoxStyle.Information, "Preencher...")
            txtNomeHistorico.Focus()
            Exit Sub
        End If
        Dim sql As String = "INSERT INTO Historico (ESHistorico, NomeHistorico) VALUES (@ESHistorico, @NomeHistorico)"
        Dim cmd As New FbCommand(sql, myConexaoF)
        ' The type is stored as one character: "T" for entrada and "F" for saida.
        cmd.Parameters.Add("@ESHistorico", FbDbType.Char, 1).Value = IIf(rdEntrada.Checked, "T", "F")
        cmd.Parameters.Add("@NomeHistorico", FbDbType.VarChar, 50).Value = Trim(txtNomeHistorico.Text)
        If ExecutarHistorico(cmd) Then AtualizarHistorico()
    End Sub

    Private Sub btnAlterar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAlterar.Click
        Dim intId As Integer = GetIdHistoricoSelecionado()
        If intId = 0 Then Exit Sub
        If Trim(txtNomeHistorico.Text) = "" Then
            MsgBox("Digite o nome do histórico.", MsgBoxStyle.Information, "Preencher...")
            txtNomeHistorico.Focus()
            Exit Sub
        End If
        ' Only the name changes, so the record keeps its entrada or saida type.
        Dim sql As String = "UPDATE Historico SET NomeHistorico=@NomeHistorico WHERE IdHistorico=@IdHistorico"
        Dim cmd As New FbCommand(sql, myConexaoF)
        cmd.Parameters.Add("@NomeHistorico", FbDbType.VarChar, 50).Value = Trim(txtNomeHistorico.Text)
        cmd.Parameters.Add("@IdHistorico", FbDbType.Integer).Value = intId
        If ExecutarHistorico(cmd) Then AtualizarHistorico()
    End Sub

    Private Sub btnExcluir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcluir.Click
        Dim intId As Integer = GetIdHistoricoSelecionado()
        If intId = 0 Then Exit Sub
        Dim mRes As MsgBoxResult
        ' DefaultButton2 makes No the default button, so pressing Enter does not delete.
        mRes = MsgBox("Excluir o histórico: " + lstHistorico.SelectedItem.ToString + " ?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Excluir Histórico...")
        If mRes <> MsgBoxResult.Yes Then Exit Sub
        Dim sql As String = "DELETE FROM Historico WHERE IdHistorico=@IdHistorico"
        Dim cmd As New FbCommand(sql, myConexaoF)
        cmd.Parameters.Add("@IdHistorico", FbDbType.Integer).Value = intId
        If ExecutarHistorico(cmd) Then AtualizarHistorico()
    End Sub

    Private Sub btnFechar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFechar.Click
        Me.Close()
    End Sub

End Class
