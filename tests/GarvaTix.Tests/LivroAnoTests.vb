''' <summary>Refazer Saldos, Limpar o Livro, Incluir Ano Fiscal e cmbAno.</summary>
Public Class LivroAnoTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Runs after each test, so the next one starts with no forms or default instances left
        ' over.
        Encerrar()
    End Sub

    Private Sub EntradaEm(dia As String, valor As Decimal)
        ' IdSaldo comes from the Saldo2026 row for that day; CDate reads dia as dd/MM/yyyy because
        ' NovoBanco set the pt-BR culture, so 10/03/2026 is 10 March.
        Executar("INSERT INTO EntradaSaida2026 (IdSaldo, HistoricoES, ValorES, ES) SELECT IdSaldo, 'Venda', @p1, 'T' FROM Saldo2026 WHERE DiaSaldoAtual = @p0", CDate(dia), valor)
    End Sub

    Private Function SaldoEm(tabela As String, dia As String) As Object
        ' Returns Object so that a null balance can be asserted as DBNull; the table name is
        ' joined into the SQL, not passed as a parameter.
        Return Consultar("SELECT SaldoAtual FROM " & tabela & " WHERE DiaSaldoAtual = @p0", CDate(dia)).Rows(0)(0)
    End Function

    Private Sub Refazer(dia As String, valor As String, botao As String)
        ' Queues one action for the next frmRefazerSaldos opened as a dialog; any botao other than
        ' OK clicks Cancelar.
        AoAbrir("frmRefazerSaldos", Sub(f)
                                        Dim d = DirectCast(f, frmRefazerSaldos)
                                        d.txtDia.Text = dia
                                        d.txtSaldoAnterior.Text = valor
                                        If botao = "OK" Then d.btnOK.PerformClick() Else d.btnCancelar.PerformClick()
                                    End Sub)
    End Sub

    <Fact>
    Public Sub Refazer_grava_saldo_anterior_e_recalcula_e_Cancelar_nada_muda()
        NovoBanco()
        EntradaEm("10/03/2026", 150)
        Dim frm = Iniciar()

        ' Queued before the menu click, because the dialog opens modally inside PerformClick and
        ' Ambiente's timer runs the action while it is shown.
        Refazer("31/12/2025", "999,00", "Cancelar")
        frm.mnuRefazer.PerformClick()
        Esperar()
        ' Cancel leaves the new database's previous balance at 0 and the day's balance still null.
        Assert.Equal(0D, CDec(Consultar("SELECT SaldoAnterior FROM SaldoAnterior2026").Rows(0)(0)))
        Assert.Equal(DBNull.Value, SaldoEm("Saldo2026", "10/03/2026"))

        Refazer("31/12/2025", "500,00", "OK")
        frm.mnuRefazer.PerformClick()
        Esperar()
        Dim sa = Consultar("SELECT DiaSaldoAnterior, SaldoAnterior FROM SaldoAnterior2026")
        Assert.Equal(1, sa.Rows.Count)
        Assert.Equal(#12/31/2025#, CDate(sa.Rows(0)(0)))
        Assert.Equal(500D, CDec(sa.Rows(0)(1)))
        ' The 500 carried in plus the 150 entry of 10/03 gives 650.
        Assert.Equal(650D, CDec(SaldoEm("Saldo2026", "10/03/2026")))
        Assert.Contains("Livro recalculado com sucesso!", Mensagens)
    End Sub

    <Fact>
    Public Sub Refazer_com_data_invalida_avisa_e_o_dialogo_fica_aberto()
        NovoBanco()
        Dim frm = Iniciar()
        Dim aberto As Boolean
        ' O clique vai pela fila do diálogo, para a mensagem ser respondida; depois o diálogo
        ' ainda aberto é cancelado.
        AoAbrir("frmRefazerSaldos", Sub(f)
                                        Dim d = DirectCast(f, frmRefazerSaldos)
                                        d.txtDia.Text = "31/13/2025"
                                        f.BeginInvoke(New MethodInvoker(AddressOf d.btnOK.PerformClick))
                                    End Sub)
        AoAbrir("frmRefazerSaldos", Sub(f)
                                        ' aberto is set only by the second action, so it shows the
                                        ' dialog was found open again after the invalid date.
                                        aberto = True
                                        DirectCast(f, frmRefazerSaldos).btnCancelar.PerformClick()
                                    End Sub)
        frm.mnuRefazer.PerformClick()
        Esperar()
        Assert.True(aberto)
        Assert.Contains(Mensagens, Function(m) m.StartsWith("Data inválida."))
        ' The global refazerSaldos must stay False after the invalid date.
        Assert.False(refazerSaldos)
    End Sub

    <Fact>
    Public Sub Limpar_apaga_o_movimento_e_guarda_o_saldo_anterior_e_fechar_sem_OK_nada_apaga()
        NovoBanco()
        ' Previous balance 500, with balances and Historico filled from 10/03 on, so the clearing
        ' has set values to erase.
        Executar("UPDATE SaldoAnterior2026 SET SaldoAnterior = 500")
        EntradaEm("10/03/2026", 150)
        Executar("UPDATE Saldo2026 SET SaldoAtual = 650, Historico = 'x' WHERE DiaSaldoAtual >= '2026-03-10'")
        Dim frm = Iniciar()

        AoAbrir("frmLimparLivro", Sub(f) DirectCast(f, frmLimparLivro).btnOK.PerformClick())
        frm.mnuLimparLivro.PerformClick()
        Esperar()
        Assert.Equal(0, Consultar("SELECT * FROM EntradaSaida2026").Rows.Count)
        Assert.Equal(0, Consultar("SELECT * FROM Saldo2026 WHERE SaldoAtual IS NOT NULL OR Historico <> ''").Rows.Count)
        ' 2026 is not a leap year, so all 365 day rows stay; only their values are emptied.
        Assert.Equal(365, Consultar("SELECT * FROM Saldo2026").Rows.Count)
        Assert.Equal(500D, CDec(Consultar("SELECT SaldoAnterior FROM SaldoAnterior2026").Rows(0)(0)))
        Assert.Contains("Todos os registros do Livro Caixa foram apagados.", Mensagens)

        ' limparLivro ficou True; fechar o diálogo sem OK não pode apagar de novo.
        EntradaEm("11/03/2026", 40)
        ' No action is queued this time, so Ambiente cancels and closes the dialog.
        frm.mnuLimparLivro.PerformClick()
        Esperar()
        Assert.Equal(1, Consultar("SELECT * FROM EntradaSaida2026").Rows.Count)
    End Sub

    <Fact>
    Public Sub Incluir_ano_cria_2026_com_o_ultimo_saldo_de_2025_e_recusa_2027()
        NovoBanco(2025)
        ' Only 20/12/2025 gets a balance, and that 300 becomes the previous balance of the new
        ' 2026 book.
        Executar("UPDATE Saldo2025 SET SaldoAtual = 300 WHERE DiaSaldoAtual = '2025-12-20'")
        Dim frm = Iniciar()

        AoAbrir("frmIncluirAno", Sub(f) DirectCast(f, frmIncluirAno).btnOK.PerformClick())
        frm.mnuIncluirAno.PerformClick()
        Esperar()
        Assert.Equal(365, Consultar("SELECT * FROM Saldo2026").Rows.Count)
        Assert.Equal(300D, CDec(Consultar("SELECT SaldoAnterior FROM SaldoAnterior2026").Rows(0)(0)))
        Assert.Equal({"LivroCaixa2025", "LivroCaixa2026"}, frm.mnuAbrirMultiLivro.Items.Cast(Of String).ToArray())
        Assert.True(frm.mnuAbrirLivro.Enabled)
        Assert.Equal("2026", frm.lblAno.Text)
        ' The new book opens in January: cmbMes index 1 with 31 day rows.
        Assert.Equal(1, frm.cmbMes.SelectedIndex)
        Assert.Equal(31, frm.dGridLivro.Rows.Count)

        ' A second inclusion targets 2027 and is refused, leaving no relation named with 2027 in
        ' Firebird's RDB$RELATIONS catalog.
        frm.mnuIncluirAno.PerformClick()
        Esperar()
        Assert.Contains("Não é possível incluir o Ano Fiscal: 2027.", Mensagens)
        Assert.Equal(0, Consultar("SELECT * FROM RDB$RELATIONS WHERE RDB$RELATION_NAME LIKE '%2027%'").Rows.Count)
    End Sub

    <Fact>
    Public Sub Incluir_ano_que_falha_desfaz_as_tabelas_e_deixa_incluir_de_novo()
        NovoBanco(2025)
        ' Uma SaldoAnterior2026 solta faz a terceira criação falhar.
        Executar("CREATE TABLE SaldoAnterior2026 (IdSaldoAnterior integer)")
        Dim frm = Iniciar()

        AoAbrir("frmIncluirAno", Sub(f) DirectCast(f, frmIncluirAno).btnOK.PerformClick())
        frm.mnuIncluirAno.PerformClick()
        Esperar()
        Assert.Contains("Erro ao acessar o banco de dados. Ano não foi incluído.", Mensagens)
        ' After the failure, no table or generator named with 2026 remains, the stray
        ' SaldoAnterior2026 included, so the second attempt can create all of them.
        Assert.Equal(0, Consultar("SELECT * FROM RDB$RELATIONS WHERE RDB$RELATION_NAME LIKE '%2026%'").Rows.Count)
        Assert.Equal(0, Consultar("SELECT * FROM RDB$GENERATORS WHERE RDB$GENERATOR_NAME LIKE '%2026%'").Rows.Count)

        AoAbrir("frmIncluirAno", Sub(f) DirectCast(f, frmIncluirAno).btnOK.PerformClick())
        frm.mnuIncluirAno.PerformClick()
        Esperar()
        Assert.Equal(365, Consultar("SELECT * FROM Saldo2026").Rows.Count)
        Assert.Equal("2026", frm.lblAno.Text)
    End Sub

    <Fact>
    Public Sub CmbAno_abre_o_livro_escolhido_em_janeiro()
        NovoBanco(2025, 2026)
        Dim frm = Iniciar()
        ' The test fills cmbAno itself before choosing index 0, which is 2025.
        frm.cmbAno.Items.AddRange({"2025", "2026"})

        frm.cmbAno.SelectedIndex = 0
        Esperar()
        Assert.Equal("2025", frm.lblAno.Text)
        ' strSaldoVersao names the chosen year's balance table.
        Assert.Equal("Saldo2025", strSaldoVersao)
        Assert.Equal(1, frm.cmbMes.SelectedIndex)
    End Sub
End Class
