''' <summary>
''' Drives the main form's search menus, the terms menus and the licence menu against a fresh
''' database in each test. Each test seeds EntradaSaida2026 through Executar after NovoBanco and
''' opens the main form with Iniciar. Before every menu click that raises an InputBox, it prepares
''' the answer with ResponderInputBox. It then reads the selected month, the book row, the day label
''' and the messages collected in Mensagens. Repeating the same value search continues after the
''' last hit, while a search of another kind starts again from the beginning of the book. Dispose
''' calls Encerrar after each test.
''' </summary>
Public Class LocalizarTermosTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Encerrar()
    End Sub

    ''' <summary>Responde a proxima InputBox (sob o Mono, um Form sem Name) com este texto.</summary>
    Private Sub ResponderInputBox(texto As String)
        ' The action fills the first TextBox and sets DialogResult to OK, which closes the modal
        ' box with that text as its result. The tests call this again before every click that
        ' opens a new box.
        AoAbrir("", Sub(f)
                        f.Controls.OfType(Of TextBox)().First().Text = texto
                        f.DialogResult = DialogResult.OK
                    End Sub)
    End Sub

    <Fact>
    Public Sub Localizar_valor_mostra_mes_e_dia_depois_o_seguinte_e_por_fim_avisa()
        NovoBanco()
        ' IdSaldo counts the days of 2026, as the asserts below show. 69 = 31 (Jan) + 28 (Feb) +
        ' 10, so March 10: month index 3 and book row 9, since row 0 is day 1. 206 = 181 + 25, so
        ' July 25 and row 24.
        Executar("INSERT INTO EntradaSaida2026 (IdSaldo, HistoricoES, ValorES, ES) VALUES (69, 'Venda', 150, 'T')")
        Executar("INSERT INTO EntradaSaida2026 (IdSaldo, HistoricoES, ValorES, ES) VALUES (206, 'Venda', 150, 'T')")
        ' The value 15 on April 10 (IdSaldo 100) must not be found by the search for 150,00, so
        ' the value search does not match on part of the number.
        Executar("INSERT INTO EntradaSaida2026 (IdSaldo, HistoricoES, ValorES, ES) VALUES (100, 'Venda', 15, 'T')")
        Dim frm = Iniciar()

        ' The value is typed with a comma as decimal separator, the same Brazilian format the
        ' labels show.
        ResponderInputBox("150,00")
        frm.mnuLocalizarValor.PerformClick()
        Assert.Equal(3, frm.cmbMes.SelectedIndex)
        Assert.Equal(9, frm.dGridLivro.SelectedRows(0).Index)
        Assert.Equal("10/03/2026", frm.lblDiaE.Text)
        ' Only the single entry of March 10 appears in the day's entry grid.
        Assert.Equal(1, frm.dGridEntrada.Rows.Count)

        ResponderInputBox("150,00")
        frm.mnuLocalizarValor.PerformClick()
        Assert.Equal(7, frm.cmbMes.SelectedIndex)
        Assert.Equal(24, frm.dGridLivro.SelectedRows(0).Index)
        Assert.Equal("25/07/2026", frm.lblDiaE.Text)

        ' A third search has no hit after July 25, so the month stays on July and one 'Nada mais
        ' encontrado.' message is shown.
        ResponderInputBox("150,00")
        frm.mnuLocalizarValor.PerformClick()
        Assert.Equal(7, frm.cmbMes.SelectedIndex)
        Assert.Contains("Nada mais encontrado.", Mensagens.Single())
    End Sub

    <Fact>
    Public Sub Localizar_outra_busca_recomeca_do_inicio_do_livro()
        NovoBanco()
        ' IdSaldo 5 and 12 are January 5 and 12, book rows 4 and 11. 'T' marks an entry and 'F' an
        ' exit.
        Executar("INSERT INTO EntradaSaida2026 (IdSaldo, HistoricoES, ValorES, ES) VALUES (5, 'Venda', 777.77, 'T')")
        Executar("INSERT INTO EntradaSaida2026 (IdSaldo, HistoricoES, ValorES, ES) VALUES (12, 'Conta de luz', 88.90, 'F')")
        Dim frm = Iniciar()
        ResponderInputBox("luz")
        frm.mnuLocalizarHistorico.PerformClick()
        Assert.Equal(11, frm.dGridLivro.SelectedRows(0).Index)
        ' 777,77 is on January 5, row 4, which comes before the history hit at row 11. Finding it
        ' shows the new value search began from the first day and not after the last hit, and no
        ' 'nothing found' message appears.
        ResponderInputBox("777,77")
        frm.mnuLocalizarValor.PerformClick()
        Assert.Equal(4, frm.dGridLivro.SelectedRows(0).Index)
        Assert.Empty(Mensagens)
    End Sub

    <Fact>
    Public Sub Localizar_historico_acha_saida_por_parte_do_texto()
        NovoBanco()
        ' IdSaldo 36 = 31 + 5 is February 5, so month index 2 and row 4. The lowercase 'alug'
        ' still finds 'Aluguel', and the 'F' row is shown in the exit grid.
        Executar("INSERT INTO EntradaSaida2026 (IdSaldo, HistoricoES, ValorES, ES) VALUES (36, 'Aluguel', 800, 'F')")
        Dim frm = Iniciar()

        ResponderInputBox("alug")
        frm.mnuLocalizarHistorico.PerformClick()
        Assert.Equal(2, frm.cmbMes.SelectedIndex)
        Assert.Equal(4, frm.dGridLivro.SelectedRows(0).Index)
        Assert.Equal("Aluguel", frm.dGridSaida.Rows(0).Cells("HistoricoES").Value)
        Assert.Empty(Mensagens)
    End Sub

    <Fact>
    Public Sub Termo_de_abertura_salva_a_edicao_e_legislacao_abre_somente_leitura()
        NovoBanco()
        ' Saving rewrites abertura.rtf in the shared folder, so its text is kept here and written
        ' back in Finally, even when an assert fails.
        Dim original As String = File.ReadAllText(Path.Combine(Pasta, "abertura.rtf"))
        Dim frm = Iniciar()
        Dim somenteLeitura, comSalvar As Boolean
        Try
            ' Salvar mostra uma MsgBox: os cliques vao para a fila do dialogo, fora do relogio que o atende.
            AoAbrir("frmTermo", Sub(f) f.BeginInvoke(Sub()
                                                         Dim termo = DirectCast(f, frmTermo)
                                                         termo.rchTermo.Text = "Empresa Exemplo Ltda"
                                                         termo.btnSalvar.PerformClick()
                                                         termo.btnFechar.PerformClick()
                                                     End Sub))
            frm.mnuAbertura.PerformClick()
            Assert.Contains("Empresa Exemplo Ltda", File.ReadAllText(Path.Combine(Pasta, "abertura.rtf")))
            Assert.Equal({"Termo gravado com sucesso!"}, Mensagens)

            ' Closing without saving shows no message, so this action runs directly and not
            ' through BeginInvoke. It records whether the legislation view is read-only and
            ' whether Save is visible.
            AoAbrir("frmTermo", Sub(f)
                                    Dim termo = DirectCast(f, frmTermo)
                                    somenteLeitura = termo.rchTermo.ReadOnly
                                    comSalvar = termo.btnSalvar.Visible
                                    termo.btnFechar.PerformClick()
                                End Sub)
            frm.mnuLegislacao.PerformClick()
            ' Dialogos holds the name of each form that opened, so each of the two menus must have
            ' shown frmTermo once.
            Assert.Equal({"frmTermo", "frmTermo"}, Dialogos.Where(Function(d) d = "frmTermo"))
            Assert.True(somenteLeitura)
            Assert.False(comSalvar)
        Finally
            File.WriteAllText(Path.Combine(Pasta, "abertura.rtf"), original)
        End Try
    End Sub

    <Fact>
    Public Sub Licenca_sem_serial_diz_versao_de_teste()
        NovoBanco()
        Dim frm = Iniciar()
        frm.mnuLicenca.PerformClick()
        ' Without a serial, the single licence message names the standard company and says it is
        ' the trial version.
        Assert.Contains("Licenciado: " & strNomeEmpresaStandard, Mensagens.Single())
        Assert.Contains("Versão de teste", Mensagens.Single())
    End Sub
End Class
