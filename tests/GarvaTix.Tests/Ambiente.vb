Imports System.Globalization
Imports System.Reflection
Imports System.Threading


''' <summary>
''' O ambiente dos testes: um banco de dados novo a cada teste, o programa iniciado como ele
''' mesmo se inicia (instancia padrao de frmMainFlow) e as caixas de dialogo respondidas como um
''' usuario responderia.
''' </summary>
Public Module Ambiente
    Public ReadOnly Pasta As String = Application.StartupPath
    ''' <summary>Textos das mensagens (MsgBox) mostradas desde o ultimo NovoBanco.</summary>
    Public Mensagens As New List(Of String)
    ''' <summary>Nomes dos formularios do programa abertos como dialogo.</summary>
    Public Dialogos As New List(Of String)
    Private respostasMsg As New Queue(Of DialogResult)
    Private acoes As New Dictionary(Of String, Queue(Of Action(Of Form)))
    Private emAndamento As New HashSet(Of Form)
    Private WithEvents relogio As Windows.Forms.Timer
    Private bancosLimpos As Boolean
    ''' <summary>Formularios de testes anteriores, so escondidos: no Mono, um dialogo finalizado depois do seu dono descartado lanca uma excecao na thread do finalizador.</summary>
    Private vivos As New List(Of Form)

    ''' <summary>Um banco novo (flivro.sql com o livro de cada ano pedido; sem anos, 2026) e nenhum arquivo de configuracao, senha ou serial.</summary>
    Public Sub NovoBanco(ParamArray anos() As Integer)
        If anos.Length = 0 Then anos = {2026}
        Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
        Thread.CurrentThread.CurrentUICulture = New CultureInfo("pt-BR")
        FbConnection.ClearAllPools()
        ' Cada teste tem seu banco em usados/, e flivro.fdb e uma ligacao para ele: um banco que
        ' uma conexao de um teste anterior ainda tenha aberto nao e sobrescrito.
        Dim usados As String = Path.Combine(Pasta, "usados")
        If Not bancosLimpos AndAlso Directory.Exists(usados) Then Directory.Delete(usados, True)
        bancosLimpos = True
        Directory.CreateDirectory(usados)
        File.Delete(Path.Combine(Pasta, "flivro.fdb"))
        For Each arquivo In {"rfConfig_server.txt", "rfConfig_cliente.txt", "autor.dll", "nrfthor.dll", "serialKey.txt", "recibo.xml"}
            File.Delete(Path.Combine(Pasta, arquivo))
        Next
        If Directory.Exists(Path.Combine(Pasta, "Backup")) Then Directory.Delete(Path.Combine(Pasta, "Backup"), True)
        Dim modelo As String = Path.Combine(Pasta, "modelo_" & String.Join("_", anos) & ".fdb")
        If Not File.Exists(modelo) Then CriarBanco(modelo, anos)
        Dim banco As String = Path.Combine(usados, Guid.NewGuid().ToString() & ".fdb")
        File.Copy(modelo, banco)
        Process.Start("ln", "-s " & banco & " " & Path.Combine(Pasta, "flivro.fdb")).WaitForExit()
        Mensagens.Clear()
        Dialogos.Clear()
        respostasMsg.Clear()
        acoes.Clear()
    End Sub

    ''' <summary>Cria o banco por isql-fb: o esquema de flivro.sql com o primeiro ano e, para os demais, so as tabelas do livro.</summary>
    Public Sub CriarBanco(arquivo As String, anos() As Integer)
        Dim sql As String = File.ReadAllText(Path.Combine(Pasta, "flivro.sql"))
        Dim livro As String = sql.Substring(sql.IndexOf("CREATE TABLE EntradaSaida2026"))
        Dim psi As New ProcessStartInfo("isql-fb", "-q -bail") With {.UseShellExecute = False, .RedirectStandardInput = True}
        Using p As Process = Process.Start(psi)
            p.StandardInput.WriteLine("CREATE DATABASE '" & arquivo & "' USER 'SYSDBA' PASSWORD 'masterkey';")
            p.StandardInput.Write(DoAno(sql, anos(0)))
            For Each ano In anos.Skip(1)
                p.StandardInput.Write(DoAno(livro, ano))
            Next
            p.StandardInput.Close()
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New Exception("isql-fb falhou: " & p.ExitCode)
        End Using
    End Sub

    Private Function DoAno(sql As String, ano As Integer) As String
        Return sql.Replace("2025", CStr(ano - 1)).Replace("2026", CStr(ano))
    End Function

    Public ReadOnly Property Conexao As String
        Get
            Return "User=SYSDBA;Password=masterkey;Dialect=3;Charset=NONE;Pooling=false;ServerType=1;Database=" & Path.Combine(Pasta, "flivro.fdb")
        End Get
    End Property

    ''' <summary>Le o banco por fora do programa.</summary>
    Public Function Consultar(sql As String, ParamArray valores() As Object) As DataTable
        Dim tabela As New DataTable
        Using con As New FbConnection(Conexao)
            Using cmd As New FbCommand(sql, con)
                For i = 0 To valores.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, valores(i))
                Next
                Using da As New FbDataAdapter(cmd)
                    da.Fill(tabela)
                End Using
            End Using
        End Using
        Return tabela
    End Function

    Public Sub Executar(sql As String, ParamArray valores() As Object)
        Using con As New FbConnection(Conexao)
            con.Open()
            Using cmd As New FbCommand(sql, con)
                For i = 0 To valores.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, valores(i))
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>Inicia o programa: a instancia padrao de frmMainFlow, mostrada como o programa a mostra.</summary>
    Public Function Iniciar() As frmMainFlow
        Thread.CurrentThread.CurrentCulture = New CultureInfo("pt-BR")
        If relogio Is Nothing Then
            relogio = New Windows.Forms.Timer With {.Interval = 50}
            relogio.Start()
        End If
        Dim principal As frmMainFlow = Global.GarvaTix.My.MyProject.Forms.frmMainFlow
        principal.Show()
        Esperar()
        Return principal
    End Function

    ''' <summary>Fecha o programa e descarta as instancias padrao, para o proximo teste comecar do zero.</summary>
    Public Sub Encerrar()
        ' Os dialogos fechados e nao descartados sao descartados antes do formulario dono: no Mono,
        ' finalizados depois dele, lancam uma excecao na thread do finalizador.
        For Each aberto As Form In Application.OpenForms.Cast(Of Form).ToList()
            For Each dialogo As Form In aberto.OwnedForms
                dialogo.Dispose()
            Next
        Next
        Dim formularios = Global.GarvaTix.My.MyProject.Forms
        For Each prop As PropertyInfo In formularios.GetType().GetProperties()
            If GetType(Form).IsAssignableFrom(prop.PropertyType) Then
                Dim campo = formularios.GetType().GetField("m_" & prop.Name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                Dim instancia = If(campo Is Nothing, Nothing, TryCast(campo.GetValue(formularios), Form))
                If instancia IsNot Nothing AndAlso Not instancia.IsDisposed Then
                    For Each dialogo As Form In instancia.OwnedForms
                        dialogo.Dispose()
                    Next
                    instancia.Hide()
                    vivos.Add(instancia)
                End If
                If campo IsNot Nothing Then campo.SetValue(formularios, Nothing)
            End If
        Next
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Hide()
            vivos.Add(f)
        Next
        FbConnection.ClearAllPools()
    End Sub

    ''' <summary>A proxima caixa de mensagem sera respondida com este botao (sem resposta: o primeiro botao).</summary>
    Public Sub ResponderMsg(resposta As DialogResult)
        respostasMsg.Enqueue(resposta)
    End Sub

    ''' <summary>Quando o formulario deste nome abrir como dialogo, faz isto nele (uma vez). Sem acao: Cancelar.</summary>
    Public Sub AoAbrir(nomeFormulario As String, acao As Action(Of Form))
        If Not acoes.ContainsKey(nomeFormulario) Then acoes(nomeFormulario) = New Queue(Of Action(Of Form))
        acoes(nomeFormulario).Enqueue(acao)
    End Sub

    ''' <summary>Clique do usuario numa linha da grade: MouseDown e depois a linha selecionada.</summary>
    Public Sub ClicarLinha(grade As DataGridView, linha As Integer)
        Dim onMouseDown = GetType(Control).GetMethod("OnMouseDown", BindingFlags.Instance Or BindingFlags.NonPublic)
        onMouseDown.Invoke(grade, {New MouseEventArgs(MouseButtons.Left, 1, 10, 10, 0)})
        grade.CurrentCell = grade.Rows(linha).Cells(grade.Columns.Cast(Of DataGridViewColumn).First(Function(c) c.Visible).Index)
        Esperar(100)
    End Sub

    Public Sub Esperar(Optional milissegundos As Integer = 300)
        Dim fim As Date = Now.AddMilliseconds(milissegundos)
        Do
            Application.DoEvents()
            Thread.Sleep(10)
        Loop While Now < fim
    End Sub

    Private Sub relogio_Tick(sender As Object, e As EventArgs) Handles relogio.Tick
        Dim abertos = Application.OpenForms.Cast(Of Form).Where(Function(f) f.Modal AndAlso f.Visible AndAlso Not emAndamento.Contains(f)).ToList()
        If abertos.Count = 0 Then Return
        Dim dialogo As Form = abertos.Last()
        emAndamento.Add(dialogo)
        Try
            If dialogo.GetType().Name = "MessageBoxForm" Then
                Mensagens.Add(TextoDaMensagem(dialogo))
                If respostasMsg.Count > 0 Then
                    dialogo.DialogResult = respostasMsg.Dequeue()
                Else
                    Dim botoes = dialogo.Controls.OfType(Of Button)().OrderBy(Function(b) b.Left).ToList()
                    If botoes.Count > 0 Then botoes(0).PerformClick() Else dialogo.DialogResult = DialogResult.OK
                End If
            Else
                Dialogos.Add(dialogo.Name)
                If acoes.ContainsKey(dialogo.Name) AndAlso acoes(dialogo.Name).Count > 0 Then
                    acoes(dialogo.Name).Dequeue()(dialogo)
                Else
                    dialogo.DialogResult = DialogResult.Cancel
                    dialogo.Close()
                End If
            End If
        Finally
            emAndamento.Remove(dialogo)
        End Try
    End Sub

    Private Function TextoDaMensagem(caixa As Form) As String
        For Each campo As FieldInfo In caixa.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic)
            If campo.FieldType Is GetType(String) AndAlso campo.Name.ToLower().Contains("text") Then Return CStr(campo.GetValue(caixa))
        Next
        Return caixa.Text
    End Function
End Module

