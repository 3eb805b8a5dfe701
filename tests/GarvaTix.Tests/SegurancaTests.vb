Imports System.Reflection

''' <summary>Senha de acesso, menus do serial, copia e restauracao do banco.</summary>
Public Class SegurancaTests
    Implements IDisposable

    ' "segredo1" como o autor.dll o guarda (cada caractere em hexadecimal).
    Private Const Segredo1Hex As String = "7365677265646F31"

    Public Sub Dispose() Implements IDisposable.Dispose
        Encerrar()
    End Sub

    Private Shared Function Autor() As String
        ' Trim drops the line break that the tests write after the stored value.
        Return File.ReadAllText(Path.Combine(Pasta, "autor.dll")).Trim()
    End Function

    ''' <summary>
    ''' The check dialog reads txtSenha on OK. A wrong value keeps the dialog open, as the
    ''' wrong-password test shows.
    ''' </summary>
    Private Shared Sub Digitar(f As Form, senha As String)
        Dim frmSenha = DirectCast(f, frmSenhaCheck)
        frmSenha.txtSenha.Text = senha
        frmSenha.btnOk.PerformClick()
    End Sub

    ''' <summary>
    ''' Both fields get the same value, so only the length rule can refuse it.
    ''' </summary>
    Private Shared Sub NovaSenha(f As Form, senha As String)
        Dim frmNova = DirectCast(f, frmSenhaNova)
        frmNova.txtSenha.Text = senha
        frmNova.txtConfirmar.Text = senha
        frmNova.btnOk.PerformClick()
    End Sub

    <Fact>
    Public Sub Senha_gravada_pelo_menu_e_pedida_no_novo_inicio()
        NovoBanco()
        Dim frm = Iniciar()
        AoAbrir("frmSenhaNova", Sub(f) NovaSenha(f, "segredo1"))
        frm.mnuSenha.PerformClick()
        ' The menu stores the new password in autor.dll in the same form as Segredo1Hex.
        Assert.Equal(Segredo1Hex, Autor())

        ' After a restart the stored password is asked for. With the right one, January loads with
        ' its 31 rows.
        Encerrar()
        AoAbrir("frmSenhaCheck", Sub(f) Digitar(f, "segredo1"))
        frm = Iniciar()
        Assert.Contains("frmSenhaCheck", Dialogos)
        Assert.Equal(31, frm.dGridLivro.Rows.Count)
    End Sub

    <Fact>
    Public Sub Senha_errada_mostra_a_mensagem_e_nada_abre_ate_a_certa()
        NovoBanco()
        ' A stored password is placed before start, so Iniciar asks for it.
        File.WriteAllText(Path.Combine(Pasta, "autor.dll"), Segredo1Hex & vbCrLf)
        Dim abertoAposErro As Boolean
        Dim liberadoAposErro As Integer = -1
        Dim dialogoSenha As Form = Nothing
        ' Fora do tratamento do dialogo, para a mensagem "Senha inválida." poder ser respondida.
        AoAbrir("frmSenhaCheck", Sub(f) f.BeginInvoke(New Action(Sub()
                                                                      dialogoSenha = f
                                                                      ' After the wrong entry the dialog stays visible and
                                                                      ' arrSenha(1) is 0. The right entry then lets the
                                                                      ' start finish.
                                                                      Digitar(f, "errada12")
                                                                      abertoAposErro = f.Visible
                                                                      liberadoAposErro = CInt(arrSenha(1))
                                                                      Digitar(f, "segredo1")
                                                                  End Sub)))
        Dim frm = Iniciar()
        Assert.Contains("Senha inválida.", Mensagens)
        Assert.True(abertoAposErro)
        Assert.Equal(0, liberadoAposErro)
        Assert.Equal(31, frm.dGridLivro.Rows.Count)
        ' Descartado ao fechar: finalizado depois do seu dono, derrubaria o processo sob o Mono.
        Assert.True(dialogoSenha.IsDisposed)
    End Sub

    <Fact>
    Public Sub Senha_cancelada_inicia_sem_banco_e_sem_o_menu_Livro()
        NovoBanco()
        File.WriteAllText(Path.Combine(Pasta, "autor.dll"), Segredo1Hex & vbCrLf)
        strConexaoF = Nothing ' como num processo novo: nenhum banco aberto antes
        ' No action is registered for frmSenhaCheck here. The asserts show the start going on as
        ' cancelled: arrSenha is all zero, the Livro menu is off and the grid is empty.
        Dim frm = Iniciar()
        Assert.Contains("frmSenhaCheck", Dialogos)
        Assert.Equal({0, 0, 0}, arrSenha)
        Assert.False(frm.mnuLivro.Enabled)
        Assert.Equal(0, frm.dGridLivro.Rows.Count)

        ' Cadastrar segue ligado sem banco: o cadastro abre e avisa do erro do banco.
        frm.mnuCliente.PerformClick()
        frm.mnuEmpresa.PerformClick()
        ' Skip(1) passes over the password dialog. Both register forms still open.
        Assert.Equal({"frmPessoa", "frmEmpresa"}, Dialogos.Skip(1))
        Assert.Contains(Mensagens, Function(m) m.StartsWith("Banco de dados apresentando erro parcial"))
    End Sub

    <Fact>
    Public Sub Nova_senha_de_3_caracteres_recusada_depois_da_senha_atual()
        NovoBanco()
        File.WriteAllText(Path.Combine(Pasta, "autor.dll"), Segredo1Hex & vbCrLf)
        ' Two check registrations are needed: one for the start and one for the current password
        ' that tstSegurança asks before the new one.
        AoAbrir("frmSenhaCheck", Sub(f) Digitar(f, "segredo1"))
        Dim frm = Iniciar()
        AoAbrir("frmSenhaCheck", Sub(f) Digitar(f, "segredo1"))
        AoAbrir("frmSenhaNova", Sub(f) NovaSenha(f, "abc"))
        frm.tstSegurança.PerformClick()
        Assert.Equal(2, Dialogos.Where(Function(d) d = "frmSenhaCheck").Count())
        ' 'abc' is shorter than six characters, so it is refused and autor.dll keeps the old
        ' value.
        Assert.Contains("A senha deve ter de 6 a 17 caracteres.", Mensagens)
        Assert.Equal(Segredo1Hex, Autor())
    End Sub

    <Fact>
    Public Sub Serial_invalido_mostrado_no_Serial_Atual_e_inicio_em_teste()
        NovoBanco()
        File.WriteAllText(Path.Combine(Pasta, "serialKey.txt"), "SERIAL-INVALIDO-123" & vbCrLf)
        Dim frm = Iniciar()
        ' An invalid serial only leaves serialValido False; the book still loads.
        Assert.False(serialValido)
        Assert.Equal(31, frm.dGridLivro.Rows.Count)
        frm.mnuSerialAtual.PerformClick()
        ' This form is read from its My.Forms default instance. Dialogos lists exactly frmShare2
        ' twice and then frmEntrarSerial.
        Dim frmSerial = Global.GarvaTix.My.MyProject.Forms.frmSerialAtual
        Assert.Equal("SERIAL-INVALIDO-123", frmSerial.txtSerial.Text)
        Assert.True(frmSerial.txtSerial.ReadOnly)
        frm.mnuObterSerial.PerformClick()
        frm.mnuEntrarSerial.PerformClick()
        Assert.Equal({"frmShare2", "frmShare2", "frmEntrarSerial"}, Dialogos)
    End Sub

    ''' <summary>
    ''' A restauracao termina com End, que encerra o processo: ela roda num processo filho (este
    ''' mesmo teste, com GARVATIX_RESTAURAR), iniciado sem flivro.fdb, como quando o inicio nao acha o
    ''' banco. O novo inicio aqui mostra a entrada da copia.
    ''' </summary>
    <Fact>
    Public Sub Backup_duas_copias_e_restauracao_sem_banco_traz_a_entrada()
        Dim copiaRestaurar As String = Environment.GetEnvironmentVariable("GARVATIX_RESTAURAR")
        ' The child process takes this branch and the parent runs the rest. In the child, the path
        ' of the copy to restore comes from the variable.
        If copiaRestaurar IsNot Nothing Then
            Dim frmFilho = Iniciar()
            Assert.Contains(Mensagens, Function(m) m.Contains("-flivro.fdb- Não foi localizado"))
            ' Under Mono the open-file box is a form with no Name, and it is answered by entering
            ' the copy's path.
            AoAbrir("", Sub(f) EscolherArquivo(f, copiaRestaurar))
            frmFilho.mnuRestaurarBD.PerformClick()
            ' Reached only if the restore returned instead of ending the process.
            Assert.Fail("A restauração não encerrou o programa.")
        End If

        NovoBanco()
        Executar("INSERT INTO EntradaSaida2026 (IdSaldo, HistoricoES, ValorES, ES) VALUES (10, 'Venda', 150, 'T')")
        Dim frm = Iniciar()
        ' The first copy is named FLIVRO_ plus today's date, inside Backup. A second copy on the
        ' same day gets '(2)' before the extension.
        Dim primeira As String = Path.Combine(Pasta, "Backup", "FLIVRO_" & Format(Now, "yyyy_MM_dd") & ".FDB")
        frm.tstBackup.PerformClick()
        Assert.True(File.Exists(primeira))
        Assert.Contains(primeira, Mensagens.Last())
        frm.mnuCopiarBD.PerformClick()
        Assert.True(File.Exists(primeira.Replace(".FDB", "(2).FDB")))

        Encerrar()
        File.Delete(Path.Combine(Pasta, "flivro.fdb"))
        ' Runs the entry assembly again under mono, with -method matching this test, so only the
        ' child branch runs.
        Dim psi As New ProcessStartInfo("mono", """" & Assembly.GetEntryAssembly().Location & """ -method ""*" & NameOf(Backup_duas_copias_e_restauracao_sem_banco_traz_a_entrada) & """") With {.UseShellExecute = False}
        psi.EnvironmentVariables("GARVATIX_RESTAURAR") = primeira
        Using filho As Process = Process.Start(psi)
            ' Waits up to 120000 ms (two minutes) and kills a child that hangs. The child must
            ' exit with code 0.
            If Not filho.WaitForExit(120000) Then filho.Kill()
            Assert.Equal(0, filho.ExitCode)
        End Using

        frm = Iniciar()
        ' Row 9 is January 10, where the restored copy holds the 150 entry.
        Assert.Equal(150D, CDec(frm.dGridLivro.Rows(9).Cells("Entrada").Value))
    End Sub

    ''' <summary>Na caixa de abrir arquivo: o caminho no nome do arquivo e Abrir.</summary>
    Private Shared Sub EscolherArquivo(f As Form, caminho As String)
        ' Walks the dialog's whole control tree breadth-first, since its combo and button sit
        ' inside nested containers.
        Dim controles As New List(Of Control)
        Dim pendentes As New Queue(Of Control)({f})
        While pendentes.Count > 0
            For Each c As Control In pendentes.Dequeue().Controls
                controles.Add(c)
                pendentes.Enqueue(c)
            Next
        End While
        ' The first DropDown-style (editable) ComboBox is taken as the file name box. The button
        ' labelled Open, with the & mnemonic ignored, confirms the choice.
        controles.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown).Text = caminho
        controles.OfType(Of Button)().First(Function(b) b.Text.Replace("&", "") = "Open").PerformClick()
    End Sub
End Class

