Imports Microsoft.Reporting.WinForms

Public Class RelatoriosTests
    Implements IDisposable

    ' O que frmRelatorio entregou ao visualizador, a cada vez que abriu.
    Private parametros As New List(Of String)
    ''' <summary>
    ''' Holds one dictionary for each report opened, mapping data source name to a copy of its
    ''' DataTable, so the data outlives the closed form. parametros holds the matching viewer text
    ''' at the same index.
    ''' </summary>
    Private fontes As New List(Of Dictionary(Of String, DataTable))

    Public Sub Dispose() Implements IDisposable.Dispose
        Encerrar()
    End Sub

    ''' <summary>Uma entrada "Venda" de 150,00 e uma saida "Aluguel" de 40,00 em 10/03/2026, com os saldos ate o dia.</summary>
    Private Sub Lancar()
        ' The IdSaldo is taken from the Saldo2026 row whose DiaSaldoAtual is March 10, so the rows
        ' do not depend on a fixed id.
        Executar("INSERT INTO EntradaSaida2026 (IdSaldo, HistoricoES, ValorES, ES) SELECT IdSaldo, 'Venda', 150, 'T' FROM Saldo2026 WHERE DiaSaldoAtual = '2026-03-10'")
        Executar("INSERT INTO EntradaSaida2026 (IdSaldo, HistoricoES, ValorES, ES) SELECT IdSaldo, 'Aluguel', 40, 'F' FROM Saldo2026 WHERE DiaSaldoAtual = '2026-03-10'")
        ' Among the days up to March 10, the CASE gives 0 before the 10th and 110 (150 − 40) on
        ' the 10th itself.
        Executar("UPDATE Saldo2026 SET SaldoAtual = CASE WHEN DiaSaldoAtual < '2026-03-10' THEN 0 ELSE 110 END WHERE DiaSaldoAtual <= '2026-03-10'")
    End Sub

    Private Sub Capturar(f As Form)
        ' The report is read as soon as its form opens and the form is then closed, so the click
        ' that opened it can return.
        Dim viewer As ReportViewer = DirectCast(f, frmRelatorio).ReportViewer1
        ' The first child TextBox of the viewer holds the text in which the asserts search for
        ' lines such as 'Empresa:' and 'CpfEmitente:'.
        parametros.Add(viewer.Controls.OfType(Of TextBox)().First().Text)
        ' Copy keeps each table usable after the form is closed.
        fontes.Add(viewer.LocalReport.DataSources.ToDictionary(Function(d) d.Name, Function(d) DirectCast(d.Value, DataTable).Copy()))
        f.Close()
    End Sub

    ''' <summary>Cada caractere chega ao campo como uma tecla (WM_CHAR), como o usuario digita.</summary>
    Private Sub Digitar(campo As TextBox, texto As String)
        ' WndProc is protected, so it is reached by reflection. &H102 carries the character code
        ' in WParam with a zero LParam, and campo.Handle creates the handle if it does not exist
        ' yet.
        Dim wndProc = GetType(TextBox).GetMethod("WndProc", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        For Each c As Char In texto
            wndProc.Invoke(campo, {Message.Create(campo.Handle, &H102, New IntPtr(AscW(c)), IntPtr.Zero)})
        Next
    End Sub

    ''' <summary>Clique depois que a acao do dialogo termina, para que o dialogo seguinte tambem seja respondido.</summary>
    Private Sub Clicar(f As Form, clique As MethodInvoker)
        ' BeginInvoke returns at once, and the posted click runs later on the UI thread from its
        ' message loop.
        f.BeginInvoke(clique)
    End Sub

    <Fact>
    Public Sub LivroCaixa_de_marco_mostra_o_dia_com_entrada_saida_e_saldo()
        NovoBanco()
        Lancar()
        Dim frm = Iniciar()
        ' Index 3 selects March, the month of the Lancar rows.
        frm.cmbMes.SelectedIndex = 3
        Esperar()
        AoAbrir("frmRelatorio", AddressOf Capturar)
        frm.tstEscritaDoLivro.PerformClick()

        ' Firebird returns the column names in upper case. The March 10 row must show 150, 40 and
        ' the balance 110.
        Dim dia = fontes(0)("Livro").Rows.Cast(Of DataRow).Single(Function(r) CDate(r("DIASALDOATUAL")) = New Date(2026, 3, 10))
        Assert.Equal({150D, 40D, 110D}, {dia("ENTRADA"), dia("SAIDA"), dia("SALDOATUAL")})
        Assert.Contains("Empresa: " & strNomeEmpresa, parametros(0))
        Assert.Contains("Mes: Março", parametros(0))
        Assert.Empty(Mensagens)
    End Sub

    <Fact>
    Public Sub Razao_do_ano_soma_por_historico_e_recusa_periodo_em_2027()
        NovoBanco()
        Lancar()
        Dim frm = Iniciar()
        ' The forms open in this order: the report form, frmRazao twice, then the viewer. The
        ' tstRazao and OK clicks are posted with Clicar so that the following dialog and its
        ' messages can be answered.
        AoAbrir("frmRelatorio", Sub(f) Clicar(f, AddressOf DirectCast(f, frmRelatorio).tstRazao.PerformClick))
        AoAbrir("frmRazao", Sub(f)
                                Dim r = DirectCast(f, frmRazao)
                                r.txtDiaI.Text = "01/01/2026"
                                ' An end date in 2027 is refused with the message asserted below,
                                ' which is why frmRazao is answered a second time.
                                r.txtDiaF.Text = "31/01/2027"
                                Clicar(f, AddressOf r.btnOK.PerformClick)
                            End Sub)
        AoAbrir("frmRazao", Sub(f)
                                Dim r = DirectCast(f, frmRazao)
                                ' Only the end date changes, to 31/12/2026, the last day of the
                                ' book year.
                                r.txtDiaF.Text = "31/12/2026"
                                Clicar(f, AddressOf r.btnOK.PerformClick)
                            End Sub)
        AoAbrir("frmRelatorio", AddressOf Capturar)
        frm.tstListagem.PerformClick()

        ' Only the year message appears, and exactly one report is captured, for the corrected
        ' period.
        Assert.Equal("Corrigir ANO da data Inicial ou Final." & vbNewLine & "Usar ano: 2026", Mensagens.Single())
        Dim linhas = fontes.Single()("razaoHistorico").Rows.Cast(Of DataRow).Select(Function(r) String.Format("{0} {1} {2:0.00}/{3:0.00}", r("HISTORICOES"), r("ES"), r("ENTRADA"), r("SAIDA"))).ToArray()
        ' Rows come out ordered by history. An exit has no ENTRADA and an entry no SAIDA, so those
        ' parts of the format print empty.
        Assert.Equal({"Aluguel F /40,00", "Venda T 150,00/"}, linhas)
        Assert.Contains("Periodo: 01/01/2026 a 31/12/2026", parametros.Single())
    End Sub

    <Fact>
    Public Sub Razao_sem_o_banco_mostra_o_erro_e_fica_aberto()
        NovoBanco()
        Dim frm = Iniciar()
        Dim erro As Exception = Nothing
        Dim aberto As Boolean
        ' After the Razao dialog ends, the same posted action closes the report form.
        AoAbrir("frmRelatorio", Sub(f) Clicar(f, Sub()
                                                     DirectCast(f, frmRelatorio).tstRazao.PerformClick()
                                                     f.Close()
                                                 End Sub))
        AoAbrir("frmRazao", Sub(f)
                                Dim r = DirectCast(f, frmRazao)
                                ' The database file is deleted while frmRazao is open, so OK runs
                                ' against a missing database.
                                File.Delete(Path.Combine(Pasta, "flivro.fdb"))
                                Clicar(f, Sub()
                                              Try
                                                  r.btnOK.PerformClick()
                                              Catch ex As Exception
                                                  erro = ex
                                              End Try
                                              ' The Try around PerformClick shows that no
                                              ' exception escapes, and r.Visible shows the dialog
                                              ' stayed open after the error message.
                                              aberto = r.Visible
                                              r.btnCancelar.PerformClick()
                                          End Sub)
                            End Sub)
        frm.tstListagem.PerformClick()

        Assert.Null(erro)
        Assert.True(aberto)
        Assert.StartsWith("Banco de dados com problemas.", Mensagens.Single())
    End Sub

    <Fact>
    Public Sub Recibo_sem_o_banco_mostra_o_erro_e_troca_entre_entradas_e_saidas()
        NovoBanco()
        Dim frm = Iniciar()
        ' The file is deleted after start, so the receipt form opens but finds no database behind
        ' it.
        File.Delete(Path.Combine(Pasta, "flivro.fdb"))
        Dim erro As Exception = Nothing
        AoAbrir("frmRecibo", Sub(f) Clicar(f, Sub()
                                                  Try
                                                      ' Switching to exits with no database must raise no
                                                      ' exception and show one 'Sem acesso ao Banco de
                                                      ' dados.' message.
                                                      DirectCast(f, frmRecibo).rdSaida.PerformClick()
                                                  Catch ex As Exception
                                                      erro = ex
                                                  End Try
                                                  f.Close()
                                              End Sub))
        frm.tstRecibo.PerformClick()

        Assert.Null(erro)
        Assert.StartsWith("Sem acesso ao Banco de dados.", Mensagens.Single())
    End Sub

    <Fact>
    Public Sub Recibo_com_recibo_xml_sem_o_local_volta_ao_padrao()
        NovoBanco()
        ' A recibo.xml that has an emitter but no <local> element.
        File.WriteAllText(Path.Combine(Pasta, "recibo.xml"), "<NewDataSet><Table1><emitente>Loja</emitente></Table1></NewDataSet>")
        Dim frm = Iniciar()
        Dim local As String = Nothing
        AoAbrir("frmRecibo", Sub(f)
                                 local = DirectCast(f, frmRecibo).txtLocal.Text
                                 f.Close()
                             End Sub)
        frm.tstRecibo.PerformClick()

        ' The missing local falls back to 'Cidade-Estado, ', and the file is written back with it.
        Assert.Equal("Cidade-Estado, ", local)
        Assert.Contains("<local>Cidade-Estado, </local>", File.ReadAllText(Path.Combine(Pasta, "recibo.xml")))
    End Sub

    <Fact>
    Public Sub Recibo_da_entrada_escolhida_e_recibo_manual()
        NovoBanco()
        Lancar()
        Dim frm = Iniciar()
        frm.cmbMes.SelectedIndex = 3
        Esperar()
        ' The forms open in this order: receipt, viewer, receipt again, viewer. Both emits are
        ' posted with Clicar so the viewer registrations can answer them.
        AoAbrir("frmRecibo", Sub(f)
                                 Dim r = DirectCast(f, frmRecibo)
                                 r.txtRecebiDe.Text = "Cliente"
                                 ' The box is emptied and then typed into character by character,
                                 ' so its own input handling runs. The report text must carry the
                                 ' CNPJ unchanged.
                                 r.txtCpfEmitente.Text = ""
                                 Digitar(r.txtCpfEmitente, "11.222.333/0001-44")
                                 ' Row 0 is the March 10 entry of 150,00 added by Lancar.
                                 r.dGridRecibo.Rows(0).Selected = True
                                 Clicar(f, AddressOf r.btnEmitirRecibo.PerformClick)
                             End Sub)
        AoAbrir("frmRelatorio", AddressOf Capturar)
        AoAbrir("frmRecibo", Sub(f)
                                 Dim r = DirectCast(f, frmRecibo)
                                 ' Manual mode uses the typed text and subtotal and no grid rows.
                                 r.chkManual.Checked = True
                                 r.rchRecibo.Text = "Pintura da fachada"
                                 r.txtSubTotal.Text = "80,00"
                                 Clicar(f, AddressOf r.btnEmitirRecibo.PerformClick)
                             End Sub)
        AoAbrir("frmRelatorio", AddressOf Capturar)
        frm.tstRecibo.PerformClick()

        Assert.Equal(2, fontes.Count)
        Dim linha = fontes(0)("RowsSelecionadas").Rows.Cast(Of DataRow).Single()
        Assert.Equal({"10/03/2026", "150,00"}, {CStr(linha("DIA")), CStr(linha("VALOR"))})
        ' A entrada sem historico complementar mostra o historico.
        Assert.Equal("Venda", Trim(Convert.ToString(linha("HISTORICO"))))
        Assert.Equal("150,00", fontes(0)("Totais").Rows(0)("Valor").ToString())
        ' The manual receipt gives the viewer only the Totais source, with 80,00.
        Assert.Equal({"Totais"}, fontes(1).Keys.ToArray())
        Assert.Equal("80,00", fontes(1)("Totais").Rows(0)("Valor").ToString())
        ' arrRecibo(0) holds the manual receipt text.
        Assert.Contains("Pintura da fachada", arrRecibo(0))
        ' The viewer text has one parameter per line, so it is split on LF.
        Assert.Equal("CpfEmitente: 11.222.333/0001-44", parametros(0).Split(CChar(vbLf)).Single(Function(l) l.StartsWith("CpfEmitente")))
        Assert.Empty(Mensagens)
    End Sub
End Class
