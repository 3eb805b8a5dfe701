Imports System.Reflection

Public Class RegistrosTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Encerrar()
    End Sub

    ''' <summary>
    ''' PictureBox has no PerformClick, so the protected Control.OnClick is called by reflection to
    ''' raise Click the way a user click would. Esperar(100) then runs before the test reads the
    ''' result.
    ''' </summary>
    Private Shared Sub Clicar(controle As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(controle, {EventArgs.Empty})
        Esperar(100)
    End Sub

    <Fact>
    Public Sub Historicos_incluir_renomear_excluir_e_os_combos_seguem()
        NovoBanco()
        Dim frm = Iniciar()
        frm.mnuHistorico.PerformClick()
        ' The menu opens the default My.Forms instance, so the test drives the controls of that
        ' same form.
        Dim h As frmHistorico2 = Global.GarvaTix.My.MyProject.Forms.frmHistorico2
        h.txtNomeHistorico.Text = "Venda"
        h.btnIncluir.PerformClick()
        ' With rdSaida checked, the next inclusion goes to the exit list.
        h.rdSaida.Checked = True
        h.txtNomeHistorico.Text = "Aluguel"
        h.btnIncluir.PerformClick()
        ' After book row 9 is chosen, the entry combo lists only 'Venda' and the exit combo only
        ' 'Aluguel', one name for each kind.
        ClicarLinha(frm.dGridLivro, 9)
        Assert.Equal({"Venda"}, frm.cmbHistoricoE.Items.Cast(Of String).ToArray())
        Assert.Equal({"Aluguel"}, frm.cmbHistoricoS.Items.Cast(Of String).ToArray())

        ' The exit list is still shown, so index 0 is 'Aluguel'. Renaming it changes the exit
        ' combo on the main form at once.
        h.lstHistorico.SelectedIndex = 0
        h.txtNomeHistorico.Text = "Aluguel do escritório"
        h.btnAlterar.PerformClick()
        Assert.Equal({"Aluguel do escritório"}, frm.cmbHistoricoS.Items.Cast(Of String).ToArray())
        ' This switches back to the entry list, where index 0 is 'Venda'. The Yes answer is
        ' prepared for the confirmation that Excluir asks.
        h.rdEntrada.Checked = True
        h.lstHistorico.SelectedIndex = 0
        ResponderMsg(DialogResult.Yes)
        h.btnExcluir.PerformClick()
        Assert.Empty(frm.cmbHistoricoE.Items)
        ' O texto acentuado volta do banco como foi gravado (sem a localidade pt_BR.UTF-8, como "?").
        Assert.Equal({"F", "Aluguel do escritório"}, Consultar("SELECT ESHistorico, NomeHistorico FROM Historico").Rows.Cast(Of DataRow).Single().ItemArray)
    End Sub

    <Fact>
    Public Sub Clientes_incluir_cpf_repetido_recusado_e_novo_pelo_picPessoaE()
        NovoBanco()
        Dim frm = Iniciar()
        ' Uma mensagem dentro da acao de AoAbrir so e respondida depois que a acao volta: BeginInvoke.
        AoAbrir("frmPessoa", Sub(f) f.BeginInvoke(New Action(Sub()
                                                                 Dim p = DirectCast(f, frmPessoa)
                                                                 p.txtNomePessoa.Text = "Maria Silva"
                                                                 p.txtCpfPessoa.Text = "11122233344"
                                                                 ' Two saves use the same digits. The first stores
                                                                 ' Maria; the second is refused with a message naming
                                                                 ' her, and Cancelar then closes the form.
                                                                 p.btnSalvar.PerformClick()
                                                                 p.txtNomePessoa.Text = "João Souza"
                                                                 p.txtCpfPessoa.Text = "11122233344"
                                                                 p.btnSalvar.PerformClick()
                                                                 p.btnCancelar.PerformClick()
                                                             End Sub)))
        frm.mnuCliente.PerformClick()
        Assert.Contains("O CPF/CNPJ já está cadastrado, sob o nome: " & vbCrLf & "Maria Silva", Mensagens)
        Dim maria = Consultar("SELECT IdPessoa, CpfCnpj FROM Pessoa").Rows.Cast(Of DataRow).Single()
        ' The CPF is stored in the dotted mask 111.222.333-44, although it was typed as eleven
        ' bare digits.
        Assert.Equal("111.222.333-44", maria("CpfCnpj"))
        Assert.Equal({"Maria Silva"}, frm.cmbPessoaE.Items.Cast(Of String).ToArray())

        ' The entry is linked to Maria by passing her IdPessoa as a parameter. IdSaldo 10 is
        ' January 10, book row 9.
        Executar("INSERT INTO EntradaSaida2026 (IdSaldo, HistoricoES, ValorES, ES, IdPessoa) VALUES (10, 'Venda', 150, 'T', @p0)", maria("IdPessoa"))
        ClicarLinha(frm.dGridLivro, 9)
        ClicarLinha(frm.dGridEntrada, 0)
        ' Choosing the entry fills the entry CPF/CNPJ box from the linked person.
        Assert.Equal("111.222.333-44", frm.txtCpfCnpjE.Text)

        ' Saving a new person from the form that picPessoaE opens adds her to cmbPessoaE and
        ' selects her, and apenasInsPessoa is left False afterward.
        AoAbrir("frmPessoa", Sub(f)
                                 DirectCast(f, frmPessoa).txtNomePessoa.Text = "Ana Lima"
                                 DirectCast(f, frmPessoa).btnSalvar.PerformClick()
                             End Sub)
        Clicar(frm.picPessoaE)
        Assert.Equal("Ana Lima", frm.cmbPessoaE.SelectedItem)
        Assert.False(apenasInsPessoa)
    End Sub

    <Fact>
    Public Sub Empresa_gravada_no_Owner_e_lida_de_novo_ao_iniciar()
        NovoBanco()
        Dim frm = Iniciar()
        AoAbrir("frmEmpresa", Sub(f) f.BeginInvoke(New Action(Sub()
                                                                  Dim emp = DirectCast(f, frmEmpresa)
                                                                  emp.txtEndEmpresa.Text = "Rua das Flores, 10"
                                                                  ' CNPJ is chosen before the number is typed, and the
                                                                  ' saved value comes out in the CNPJ mask
                                                                  ' 11.222.333/0001-44.
                                                                  emp.rdCnpj.PerformClick()
                                                                  emp.txtCnpjEmpresa.Text = "11222333000144"
                                                                  emp.btnSalvar.PerformClick()
                                                                  emp.btnCancelar.PerformClick()
                                                              End Sub)))
        frm.mnuEmpresa.PerformClick()
        Dim owner = Consultar("SELECT EnderecoOwner, CnpjOwner FROM Owner").Rows.Cast(Of DataRow).Single()
        Assert.Equal("Rua das Flores, 10", owner(0))
        Assert.Equal("11.222.333/0001-44", owner(1))

        Encerrar()
        ' The globals are cleared after closing, so the asserts below prove that Iniciar reads
        ' them again from Owner and does not keep old values.
        strEndEmpresa = ""
        strCnpjEmpresa = ""
        frm = Iniciar()
        Assert.Equal("11.222.333/0001-44", strCnpjEmpresa)
        Dim mostrado As String = ""
        ' The form shows what was read back from Owner, not what was typed in the earlier session.
        AoAbrir("frmEmpresa", Sub(f)
                                  mostrado = DirectCast(f, frmEmpresa).txtEndEmpresa.Text & "|" & DirectCast(f, frmEmpresa).txtCnpjEmpresa.Text
                                  f.Close()
                              End Sub)
        frm.mnuEmpresa.PerformClick()
        Assert.Equal("Rua das Flores, 10|11.222.333/0001-44", mostrado)
    End Sub

    <Fact>
    Public Sub Empresa_que_o_banco_recusa_fica_como_estava()
        NovoBanco()
        ' An existing Owner row, which must be unchanged after the refused save.
        Executar("INSERT INTO Owner (NomeOwner, EnderecoOwner, TelefoneOwner) VALUES ('Loja', 'Rua das Flores, 10', '(11) 3333-4444')")
        Dim frm = Iniciar()
        ' O campo aceita 40 caracteres; a coluna TelefoneOwner, 20.
        AoAbrir("frmEmpresa", Sub(f) f.BeginInvoke(New Action(Sub()
                                                                  Dim emp = DirectCast(f, frmEmpresa)
                                                                  emp.txtTelEmpresa.Text = "(11) 3333-4444 / (11) 98765-4321"
                                                                  emp.btnSalvar.PerformClick()
                                                                  emp.btnCancelar.PerformClick()
                                                              End Sub)))
        frm.mnuEmpresa.PerformClick()
        ' The refused insert shows a message tagged '-InsertOwner-' and no success message.
        Assert.Contains(Mensagens, Function(m) m.Contains("-InsertOwner-"))
        Assert.DoesNotContain("Empresa cadastrada com sucesso!", Mensagens)
        Dim owner = Consultar("SELECT EnderecoOwner, TelefoneOwner FROM Owner").Rows.Cast(Of DataRow).Single()
        Assert.Equal({"Rua das Flores, 10", "(11) 3333-4444"}, owner.ItemArray)
    End Sub

    <Fact>
    Public Sub Propriedades_mostra_totais_e_saldo()
        NovoBanco()
        ' Both rows are on IdSaldo 69, March 10. The update sets SaldoAtual to 110 (150 − 40) on
        ' that day and to 0 on every earlier day.
        Executar("INSERT INTO EntradaSaida2026 (IdSaldo, HistoricoES, ValorES, ES) VALUES (69, 'Venda', 150, 'T')")
        Executar("INSERT INTO EntradaSaida2026 (IdSaldo, HistoricoES, ValorES, ES) VALUES (69, 'Aluguel', 40, 'F')")
        Executar("UPDATE Saldo2026 SET SaldoAtual = IIF(IdSaldo = 69, 110, 0) WHERE IdSaldo <= 69")
        Dim frm = Iniciar()
        Dim mostrado As String = ""
        AoAbrir("frmPropriedades", Sub(f)
                                       Dim pr = DirectCast(f, frmPropriedades)
                                       mostrado = String.Join("|", pr.lblEntrada.Text, pr.lblSaida.Text, pr.lblSaldoAtual.Text, pr.lblDiaSaldoAtual.Text)
                                       pr.btnOk.PerformClick()
                                   End Sub)
        frm.tstPropriedade.PerformClick()
        ' The form shows entries 150,00, exits 40,00 and balance 110,00 on 10/03/2026, all in
        ' Brazilian format.
        Assert.Equal("150,00|40,00|110,00|10/03/2026", mostrado)
        Assert.Empty(Mensagens)
    End Sub

    <Fact>
    Public Sub Propriedades_sem_saldo_anterior_nem_saldos_mostra_o_formulario()
        NovoBanco()
        Dim frm = Iniciar()
        ' Ao iniciar, o programa poe uma linha em SaldoAnterior2026 vazia; aqui ela some depois.
        Executar("DELETE FROM SaldoAnterior2026")
        Dim mostrado As String = Nothing
        AoAbrir("frmPropriedades", Sub(f)
                                       Dim pr = DirectCast(f, frmPropriedades)
                                       mostrado = pr.lblAno.Text & "|" & pr.lblSaldoAnterior.Text
                                       pr.btnOk.PerformClick()
                                   End Sub)
        frm.tstPropriedade.PerformClick()
        ' Even with no SaldoAnterior2026 row, the form opens and shows the year and this value in
        ' lblSaldoAnterior.
        Assert.Equal("2026|888.888.888,00", mostrado)
    End Sub
End Class
