Imports System.Text

''' <summary>Entradas e saídas do dia, editadas na tela e gravadas com Atualizar LivroCaixa.</summary>
Public Class EntradasSaidasTests
    Implements IDisposable

    ''' <summary>
    ''' AbrirDia opens this day: cmbMes index 3 is March (LivroAnoTests shows index 1 is January),
    ''' and grid row 9 is the tenth day, so every query here filters on 10/03/2026.
    ''' </summary>
    Private ReadOnly dia As New Date(2026, 3, 10)

    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit disposes the instance after each test, so Encerrar hides the forms and clears the
        ' default instances before the next test's NovoBanco.
        Encerrar()
    End Sub

    ''' <summary>Banco novo com os históricos Venda (T) e Aluguel (F) e um cliente; o programa aberto em 10/03/2026.</summary>
    Private Function AbrirDia(Optional contadorTeste As Integer = 0) As frmMainFlow
        NovoBanco()
        Executar("INSERT INTO Historico (ESHistorico, NomeHistorico) VALUES ('T', 'Venda')")
        Executar("INSERT INTO Historico (ESHistorico, NomeHistorico) VALUES ('F', 'Aluguel')")
        Executar("INSERT INTO Pessoa (NomePessoa, CpfCnpj) VALUES ('Cliente Um', '111.222.333-44')")
        ' A positive counter writes nrfthor.dll before Iniciar, so the file already exists when
        ' the program starts; the second line carries the counter.
        If contadorTeste > 0 Then
            File.WriteAllLines(Path.Combine(Pasta, "nrfthor.dll"), {CriptografarNumero("141154"), CriptografarNumero(CStr(contadorTeste))}, Encoding.Default)
        End If
        Dim frm = Iniciar()
        frm.cmbMes.SelectedIndex = 3
        ClicarLinha(frm.dGridLivro, 9)
        Return frm
    End Function

    Private Sub SalvarEntrada(frm As frmMainFlow, valor As String)
        ' Index 0 of cmbHistoricoE is Venda, which the assertions show stored with IdHistorico 1.
        frm.cmbHistoricoE.SelectedIndex = 0
        frm.txtValorE.Text = valor
        frm.btnSalvarE.PerformClick()
    End Sub

    ''' <summary>Venda de 150,00 com cliente e Aluguel de 40,00, gravados com Atualizar LivroCaixa.</summary>
    Private Function LancarVendaEAluguel() As frmMainFlow
        Dim frm = AbrirDia()
        frm.cmbPessoaE.SelectedIndex = 0
        SalvarEntrada(frm, "150,00")
        frm.tabES.SelectedTab = frm.tabSaida
        ' Index 0 of cmbHistoricoS is Aluguel (IdHistorico 2); no person is chosen for the exit,
        ' so its IdPessoa stays null.
        frm.cmbHistoricoS.SelectedIndex = 0
        frm.txtValorS.Text = "40,00"
        frm.btnSalvarS.PerformClick()
        frm.btnAtualizarLC.PerformClick()
        Return frm
    End Function

    Private Function MovimentoDoDia() As DataTable
        ' ES DESC puts T (entry) before F (exit). The cast returns Firebird's text, so 150,00
        ' typed under pt-BR reads back as 150.00, and a null IdPessoa joins as an empty field.
        Return Consultar("SELECT E.ES, E.HistoricoES, CAST(E.ValorES AS VARCHAR(20)), E.IdPessoa, E.IdHistorico FROM EntradaSaida2026 E JOIN Saldo2026 S ON S.IdSaldo = E.IdSaldo WHERE S.DiaSaldoAtual = @p0 ORDER BY E.ES DESC", dia)
    End Function

    Private Function SaldoDoDia() As Decimal
        Return CDec(Consultar("SELECT SaldoAtual FROM Saldo2026 WHERE DiaSaldoAtual = @p0", dia).Rows(0)(0))
    End Function

    <Fact>
    Public Sub Entrada_e_saida_gravadas_no_livro_com_o_saldo_do_dia()
        Dim frm = LancarVendaEAluguel()
        Dim linhas = MovimentoDoDia()
        Assert.Equal({"T|Venda|150.00|1|1", "F|Aluguel|40.00||2"}, linhas.Rows.Cast(Of DataRow).Select(Function(l) String.Join("|", l.ItemArray)).ToArray())
        ' A new database starts with a previous balance of 0, so 150 in minus 40 out leaves 110.
        Assert.Equal(110D, SaldoDoDia())
        Assert.Equal(110D, CDec(frm.dGridLivro.Rows(9).Cells("SaldoAtual").Value))
        Assert.Empty(Mensagens)
    End Sub

    <Fact>
    Public Sub Entrada_editada_e_saida_excluida_refazem_o_saldo()
        Dim frm = LancarVendaEAluguel()
        frm.tabES.SelectedTab = frm.tabEntrada
        ClicarLinha(frm.dGridEntrada, 0)
        ' Clicking the entry row loads its value and person into the fields; saving then replaces
        ' that entry, since only one row of 200,00 remains.
        Assert.Equal("150,00", frm.txtValorE.Text)
        Assert.Equal("Cliente Um", frm.cmbPessoaE.Text)
        frm.txtValorE.Text = "200,00"
        frm.btnSalvarE.PerformClick()
        frm.tabES.SelectedTab = frm.tabSaida
        ClicarLinha(frm.dGridSaida, 0)
        frm.btnExcluirS.PerformClick()
        frm.btnAtualizarLC.PerformClick()

        Dim linhas = MovimentoDoDia()
        Assert.Equal("T|Venda|200.00|1|1", String.Join("|", Assert.Single(linhas.Rows.Cast(Of DataRow)).ItemArray))
        Assert.Equal(200D, SaldoDoDia())
        Assert.Empty(Mensagens)
    End Sub

    <Fact>
    Public Sub Zerar_dia_exclui_o_movimento_e_sem_o_banco_nao_anuncia_sucesso()
        Dim frm = LancarVendaEAluguel()
        ' flivro.fdb is the symbolic link that NovoBanco creates, so moving it hides the database
        ' from the program while keeping the data.
        Dim banco As String = Path.Combine(Pasta, "flivro.fdb")
        Dim fora As String = Path.Combine(Pasta, "usados", "fora.fdb")
        ClicarLinha(frm.dGridLivro, 9)
        ' Sem o banco, o recalculo dos saldos falha: o sucesso nao e anunciado.
        File.Move(banco, fora)
        frm.btnZerarLinha.PerformClick()
        File.Move(fora, banco)
        Assert.DoesNotContain("Entradas e saídas excluídas. Livro Caixa atualizado!", Mensagens)

        ' Mensagens is cleared so that messages from the failed attempt do not count for the
        ' second one.
        Mensagens.Clear()
        ClicarLinha(frm.dGridLivro, 9)
        frm.btnZerarLinha.PerformClick()
        Assert.Equal(0, MovimentoDoDia().Rows.Count)
        Assert.Equal("Entradas e saídas excluídas. Livro Caixa atualizado!", Mensagens.Last())
        ' Zerar leaves the day's SaldoAtual null, not 0.
        Assert.Equal(DBNull.Value, Consultar("SELECT SaldoAtual FROM Saldo2026 WHERE DiaSaldoAtual = @p0", dia).Rows(0)(0))
    End Sub

    <Fact>
    Public Sub Salvar_com_valor_zero_avisa_e_nada_acrescenta()
        Dim frm = AbrirDia()
        SalvarEntrada(frm, "0")
        Assert.Contains("maior que zero", Assert.Single(Mensagens))
        ' The zero value is refused before it reaches the grid, and with nothing pending,
        ' Atualizar LivroCaixa stays disabled.
        Assert.Equal(0, frm.dGridEntrada.Rows.Count)
        Assert.False(frm.btnAtualizarLC.Enabled)
    End Sub

    <Fact>
    Public Sub Teste_com_contador_acima_do_limite_recusa_segunda_entrada()
        ' cliquesPermitidos + 1 puts the counter past the limit: the first entry is still
        ' accepted, and only the second is refused, with exactly one message.
        Dim frm = AbrirDia(cliquesPermitidos + 1)
        SalvarEntrada(frm, "10,00")
        SalvarEntrada(frm, "20,00")
        Assert.Contains("Entre com um serial válido", Assert.Single(Mensagens))
        Assert.Equal(1, frm.dGridEntrada.Rows.Count)
    End Sub
End Class
