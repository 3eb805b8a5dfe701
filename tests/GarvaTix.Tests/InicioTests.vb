''' <summary>
''' Starts the program on a fresh database and checks what a first run leaves: rfConfig_server.txt
''' written with MinMax = Normal, the 2026 book open on a 31-row January, the standard company name,
''' and the frmShare2 dialog shown, which Ambiente cancels because no action is queued for it. The
''' link test posts the LinkLabel click and the Close with BeginInvoke, so they run on the dialog's
''' message loop after the timer's handler returns, and expects one message with the download
''' address. The config test calls the reader directly: a non-numeric wSize keeps the default 1020,
''' while hSize takes 700. With books for 2025 and 2026, both are listed and 2026 is opened.
''' </summary>
Public Class InicioTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        Encerrar()
    End Sub

    <Fact>
    Public Sub Inicio_em_banco_novo_abre_janeiro_em_teste()
        NovoBanco()
        Dim frm = Iniciar()
        Assert.True(File.Exists(Path.Combine(Pasta, "rfConfig_server.txt")))
        Assert.Contains("MinMax = Normal", File.ReadAllLines(Path.Combine(Pasta, "rfConfig_server.txt")))
        Assert.Equal("2026", frm.lblAno.Text)
        Assert.Equal(31, frm.dGridLivro.Rows.Count)
        Assert.Equal(strNomeEmpresaStandard, frm.lblEmpresa.Text)
        Assert.Contains("frmShare2", Dialogos)
        Assert.Empty(Mensagens)
    End Sub

    <Fact>
    Public Sub Link_do_dialogo_de_teste_sem_navegador_mostra_o_endereco()
        NovoBanco()
        AoAbrir("frmShare2", Sub(f) f.BeginInvoke(New Action(Sub()
                                                                 GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(DirectCast(f, frmShare2).LinkLabel1, {EventArgs.Empty})
                                                                 f.Close()
                                                             End Sub)))
        Dim frm = Iniciar()
        Assert.Contains("Acesse: www.fornecedor.example/download.htm", Mensagens.Single())
        Assert.Equal(31, frm.dGridLivro.Rows.Count)
    End Sub

    <Fact>
    Public Sub Config_le_Maximized_e_mantem_largura_padrao_quando_nao_numerica()
        NovoBanco()
        strConfigFile = "rfConfig_server.txt"
        WriteConfigFile_Padrao()
        File.WriteAllLines(Path.Combine(Pasta, strConfigFile), {"MinMax = Maximized", "wSize = largo", "hSize = 700"})
        Ler_ConfigFile_UpdateVariaveis()
        Assert.Equal("Maximized", strMinMax)
        Assert.Equal(1020, wSize)
        Assert.Equal(700, hSize)
    End Sub

    <Fact>
    Public Sub Dois_livros_listados_e_o_mais_recente_aberto()
        NovoBanco(2025, 2026)
        Executar("INSERT INTO EntradaSaida2026 (IdSaldo, HistoricoES, ValorES, ES) VALUES (40, 'Venda', 10, 'T')")
        Dim frm = Iniciar()
        Assert.Equal({"LivroCaixa2025", "LivroCaixa2026"}, frm.mnuAbrirMultiLivro.Items.Cast(Of String).ToArray())
        Assert.Equal("2026", frm.lblAno.Text)
        Assert.Empty(Mensagens)
    End Sub
End Class
