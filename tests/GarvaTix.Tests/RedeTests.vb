''' <summary>Uso em rede: o programa cliente (versaoClient) abre o livro por um servidor Firebird nesta maquina (.ci/run o inicia).</summary>
Public Class RedeTests
    Implements IDisposable

    ''' <summary>
    ''' versaoClient and strSenhaServer are shared program state that these tests change, so they
    ''' are put back after each test. Otherwise later tests would start as a client.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Encerrar()
        versaoClient = False
        strSenhaServer = "masterkey"
    End Sub

    Private Sub ConfigCliente(endereco As String)
        versaoClient = True
        ' Writes a client config that holds only the server address, as 'ServerAddress =
        ' host:path'.
        File.WriteAllLines(Path.Combine(Pasta, "rfConfig_cliente.txt"), {"ServerAddress = " & endereco})
    End Sub

    <Fact>
    Public Sub Cliente_abre_o_livro_pelo_servidor()
        NovoBanco()
        ' A copia que o servidor abre: o servidor roda como o usuario firebird.
        Dim banco As String = Path.Combine(Path.GetTempPath(), "garvatix_servidor.fdb")
        ' File.Copy does not overwrite, so the old copy is deleted first to let a rerun succeed.
        ' chmod 666 lets the server's user read and write the copy.
        File.Delete(banco)
        File.Copy(Path.Combine(Pasta, "flivro.fdb"), banco)
        Process.Start("chmod", "666 " & banco).WaitForExit()
        ConfigCliente("localhost:" & banco)
        Dim frm = Iniciar()
        ' January opens by default: month index 1, with one book row per day, 31 in all.
        Assert.Equal("2026", frm.lblAno.Text)
        Assert.Equal(1, frm.cmbMes.SelectedIndex)
        Assert.Equal(31, frm.dGridLivro.Rows.Count)
        ' In the Firebird ADO.NET provider, ServerType=0 is a normal server connection and not the
        ' embedded engine.
        Assert.Contains("ServerType=0", myConexaoF.ConnectionString)
        Assert.Empty(Mensagens)
    End Sub

    <Fact>
    Public Sub Cliente_sem_banco_no_endereco_inicia_sem_banco()
        NovoBanco()
        ' The address names a file that does not exist, so the connection fails at start.
        Dim endereco As String = "localhost:" & Path.Combine(Pasta, "nenhum.fdb")
        ConfigCliente(endereco)
        Dim frm = Iniciar()
        Assert.Contains(Mensagens, Function(m) m.Contains(endereco) AndAlso m.Contains("Endereço do Servidor"))
        Assert.False(frm.mnuLivro.Enabled)
        ' The Livro menu stays off while the server-address menu stays on, so the user can correct
        ' the address.
        Assert.True(frm.mnuEndServer.Enabled)
        Dim enderecoMostrado As String = Nothing
        AoAbrir("frmRede_client", Sub(f)
                                      enderecoMostrado = DirectCast(f, frmRede_client).txtEndServer.Text
                                      f.Close()
                                  End Sub)
        frm.mnuEndServer.PerformClick()
        ' The address dialog shows the address read from the config file.
        Assert.Equal(endereco, enderecoMostrado)
    End Sub

    <Fact>
    Public Sub Cliente_usa_a_senha_do_arquivo_config()
        NovoBanco()
        ' Um banco que o servidor abre com a senha certa: so a senha do arquivo o recusa.
        Dim banco As String = Path.Combine(Path.GetTempPath(), "garvatix_servidor_senha.fdb")
        File.Delete(banco)
        File.Copy(Path.Combine(Pasta, "flivro.fdb"), banco)
        Process.Start("chmod", "666 " & banco).WaitForExit()
        Dim endereco As String = "localhost:" & banco
        ' Set by hand rather than through ConfigCliente, because this config also carries user and
        ' password lines.
        versaoClient = True
        File.WriteAllLines(Path.Combine(Pasta, "rfConfig_cliente.txt"), {"ServerAddress = " & endereco, "ServerUser = SYSDBA", "ServerPassword = outra"})
        Dim frm = Iniciar()
        ' The wrong password from the file gives the same failure and message as a missing
        ' database.
        Assert.Contains(Mensagens, Function(m) m.Contains(endereco) AndAlso m.Contains("Endereço do Servidor"))
        Assert.False(frm.mnuLivro.Enabled)
    End Sub

    <Fact>
    Public Sub Servidor_uso_em_rede_mostra_endereco_e_banco()
        NovoBanco()
        Dim frm = Iniciar()
        Dim texto As String = Nothing
        AoAbrir("frmRede", Sub(f)
                               texto = DirectCast(f, frmRede).txtNome.Text
                               f.Close()
                           End Sub)
        frm.mnuRede.PerformClick()
        ' The text has the form 'ip:path' and ends with the local database path. The part before
        ' the first colon must parse as an IP address.
        Assert.EndsWith(":" & Pasta & "/flivro.fdb", texto)
        Dim ip As Net.IPAddress = Nothing
        Assert.True(Net.IPAddress.TryParse(texto.Substring(0, texto.IndexOf(":")), ip))
    End Sub
End Class
