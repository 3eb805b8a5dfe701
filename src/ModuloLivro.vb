Option Compare Text

Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports System.Data.OleDb
Imports System.Xml
Imports FirebirdSql.Data.FirebirdClient
Imports Microsoft.Win32

''' <summary>
''' Holds the program-wide state and helpers shared by the forms: licence and installation-number
''' files, the password file, serial decryption, the window and printer config files, and Firebird
''' data loading. The licence checks depend on order: VerificarRFthorDll reads or creates the
''' installation number in strNumeroInstalacaoRFthor, and VerificarAuthorDll then compares its own
''' stored copy against it, as ValidaKeyMEOLD shows. The ValidarSerial functions read serialKey.txt,
''' decrypt it with DescriptografarString and split it on '*', publishing serialValido, strPrograma,
''' strNomeEmpresa, strServidorCliente and diaExpira for the rest of the program. The database
''' helpers all share the one myConexaoF connection and objAdaptadorF adapter: each opens the
''' connection, runs one Fill or command, and closes it again, leaving the results in the public
''' DataSets. Configuration lives in module fields and is kept in step with livrorfConfig.xml or
''' with a key = value text file.
''' </summary>
Module ModuloLivro
    'Declarações de projeto
    Public versaoClient As Boolean = False
    ''' <summary>
    ''' Concatenated into passPhrase when the module initialises, so changing this literal changes
    ''' the TripleDES key, and serials encrypted under the previous value stop decrypting.
    ''' </summary>
    Public strVersao As String = "v.6 2215"  '04-05/mai/2021-versao anual (anterior era MUC-1.0)
    ''' <summary>
    ''' Placeholder company name put back into strNumeroSerial and strNomeEmpresa at the start of
    ''' validation, so a serial that fails early leaves this text on show.
    ''' </summary>
    Public strNomeEmpresaStandard As String = "GarvaTix - em Teste"
    ''' <summary>
    ''' Overwritten by the serial validators with the arrPrograma entry chosen by the serial's
    ''' two-digit code; it starts as the index-0 entry.
    ''' </summary>
    Public strPrograma As String = "Teste"
    ''' <summary>
    ''' Filled by DateTime.TryParse from the serial's second '*' section; TryParse sets it to
    ''' Date.MinValue when that text is not a date.
    ''' </summary>
    Public diaExpira As Date
    ''' <summary>
    ''' Hashed with MD5 into the 16-byte key by both CriptografarString and DescriptografarString.
    ''' It is initialised once, after strVersao, so a later runtime change to strVersao does not
    ''' change it.
    ''' </summary>
    Public passPhrase As String = "srmn..." + strVersao
    ''' <summary>
    ''' After the yearly validators run it holds the serial as stored, still encrypted, or a
    ''' placeholder or hint message on failure; the LC-prefix routines instead keep the hex-decoded
    ''' serial here.
    ''' </summary>
    Public strNumeroSerial As String
    ''' <summary>
    ''' Result flag set by every ValidarSerial function; the Boolean return value and this flag do
    ''' not always agree in ValidarSerial_LivroRFAnual_ate6mai21.
    ''' </summary>
    Public serialValido As Boolean
    ''' <summary>
    ''' Indexed by the first two characters of the serial's program field parsed as an integer. Code
    ''' 00 or non-numeric text gives index 0; 10 or more, or a negative code, throws
    ''' IndexOutOfRange, which the validators catch.
    ''' </summary>
    Public arrPrograma() As String = {"Teste", "EstoqueCupom", "AgendaFiado", "GarvaTix", "sem uso", "sem uso", "sem uso", "sem uso", "sem uso", "sem uso"}
    ''' <summary>
    ''' Third character of the serial's three-character program field; accepted serials carry 'C' or
    ''' 'S'.
    ''' </summary>
    Public strServidorCliente As String
    Public rptPath As String
    ''' <summary>
    ''' Fallback limit: when click data cannot be written, strCliquesPermitidos is set to this value
    ''' plus one, which is 101.
    ''' </summary>
    Public cliquesPermitidos As Integer = 100 'acho que nao usa mais
    ''' <summary>
    ''' Click count as decimal text. The click files store it hex-encoded or arrCifra-encoded, and
    ''' the readers replace the file text with the decoded digits.
    ''' </summary>
    Public strCliquesPermitidos As String
    ''' <summary>
    ''' File name joined to StartupPath by Write_configTXT and Ler_ConfigFile_UpdateVariaveis; it
    ''' has to be set before either of them runs.
    ''' </summary>
    Public strConfigFile As String = String.Empty
    ''' <summary>
    ''' Reallocated to eleven lines, indexes 0 to 10, on each Write_configTXT call.
    ''' </summary>
    Private arrConfig() As String
    ''' <summary>
    ''' Column 0 of the XML config and the ServerAddress key of the text config; the factory reset
    ''' writes this same default text back.
    ''' </summary>
    Public strEnderecoServer As String = "Endereco do Servidor/Banco de dados"

    'Desc: Variaveis com uso apenas na classe clsConfiguracoes, select case
    Public strMinMax As String = "Normal"
    ''' <summary>
    ''' Window origin and size below are read from either config file and restored from the
    ''' *Original fields by WriteConfigFile_Padrao.
    ''' </summary>
    Public xOrigem As Integer = 0
    Public yOrigem As Integer = 0
    Public wSize As Integer = 1020
    Public hSize As Integer = 730
    Public prnPrinter As String = "Fiscal"
    Public prnFonte As Integer = 6
    Public prnLarguraPapel As Integer = 80

    '04-jun-2015
    Public strNomePessoa, strCpfPessoa As String
    ''' <summary>
    ''' Holds an integer licence value; it starts at 0.
    ''' </summary>
    Public intLicenca As Integer = 0

    'Desc: Para varios proposititos, pode ser para relatorio... etc...
    Public intAnoLivro As Integer
    ''' <summary>
    ''' Table names concatenated straight into SELECT statements by GetDiaMovimentoInicialFinal,
    ''' PreencherDSetSaldo and PreencherDSetES, so each must name an existing table before those
    ''' helpers run.
    ''' </summary>
    Public strLivroVersao As String
    Public strEntradaSaidaVersao As String
    Public strSaldoVersao As String
    Public strSaldoAnteriorVersao As String
    Public sConnString As String
    Public myConexao As OleDbConnection
    Public objAdaptador As New OleDbDataAdapter

    'Desc: Variaveis de Conexao. String e Conexao
    Public strConexaoA As String
    ''' <summary>
    ''' Copied into myConexaoF.ConnectionString by Preencher_dSetPessoa and VerificarSeExisteCpf
    ''' before opening; the other Fb helpers use whatever connection string is already set.
    ''' </summary>
    Public strConexaoF As String
    Public myConexaoA As OleDbConnection
    ''' <summary>
    ''' The one shared Firebird connection. Every helper opens it and closes it in Finally, so a
    ''' helper cannot be called while another caller holds it open, because opening a connection
    ''' that is already open throws.
    ''' </summary>
    Public myConexaoF As New FbConnection
    Public objAdaptadorA As New OleDbDataAdapter
    ''' <summary>
    ''' Shared adapter whose SelectCommand each helper replaces right before Fill; callers cannot
    ''' rely on an earlier command staying attached.
    ''' </summary>
    Public objAdaptadorF As New FbDataAdapter

    'Desc: DataSets de configuracoes e tabelas de banco de dados a serem mantidos em memoria
    Public dSetOwner, dSetPessoa, dSetSacado, dSetEmitente As New DataSet
    Public dSetRecibo As New DataSet
    Public apenasInsHistorico, apenasInsPessoa As Boolean
    Public intIdPessoa As Integer
    Public intIdPessoa_paraRecibo As Integer

    'Desc: DataSets do Livro/Razao (LC/LBP/LD) e SaldoAnterior/Saldo (LC/LBP)
    Public dSetLivro, dSetLivroMes, dSetLivroAnterior As New DataSet
    ''' <summary>
    ''' dSetES receives the 'InOut' table from PreencherDSetES.
    ''' </summary>
    Public dSetES, dSetESAnterior As New DataSet
    Public dSetEntrada, dSetSaida As New DataSet
    Public dSetHistorico, dSetHistoricoE, dSetHistoricoS As New DataSet
    ''' <summary>
    ''' Filled by GetDiaMovimentoInicialFinal with movement rows only; its table 0 gives the id in
    ''' column 0, the day in column 1 and the balance in column 5.
    ''' </summary>
    Public dSetSumES As New DataSet
    ''' <summary>
    ''' dSetSaldo receives the 'saldoLivro' table from PreencherDSetSaldo, ordered by DiaSaldoAtual.
    ''' </summary>
    Public dSetSaldo, dSetSaldoAnterior As New DataSet
    Public dSetLastDay As New DataSet
    Public dSetResumoE, dSetResumoS As New DataSet

    'Desc: DataSets de uso exclusivo do programa, relatorios, gerenciadores, etc... 
    Public dSetRelatorio, dSetRelatorio2, dSetRelatorio3, dSetDialog As New DataSet
    Public dSetConfig As New DataSet
    Public dSetAno, dSetMes, dSetDia As New DataSet
    ''' <summary>
    ''' dSetGenerator and dSetTrigger cache generator and trigger names for ExisteGenTrig_2. They
    ''' reflect the last PreencherdSetGenerator_dSetTrigger call, not objects created since.
    ''' </summary>
    Public dSetGenerator, dSetTrigger, dSetReciboEntrada, dSetReciboSaida, dSetTotais As New DataSet

    'Desc: para calculo de data. *calculo de cada mes e acertar a data e montar string com o formato ano-mes-dia
    Public arrDiasDoMes() As Integer = {31, 28, 31, 30, 31, 30, 31, 31, 30, 31, 30, 31}
    ''' <summary>
    ''' Indexes 0 to 11 run January to December, one less than DateTime.Month. The day table above
    ''' fixes February at 28, so leap days are not in it.
    ''' </summary>
    Public arrNomeMes() As String = {"Janeiro", "Fevereiro", "Março", "Abril", "Maio", "Junho", "Julho", "Agosto", "Setembro", "Outubro", "Novembro", "Dezembro"}

    'Desc: Array para carregar todas as versões do GarvaTix
    Public arrLivroVersao As New ArrayList

    'Desc: usado no tratamento de validação de data invalida
    Public livroVazio As Boolean
    ''' <summary>
    ''' novaEntrada and novaSaida are set and cleared elsewhere; they start False.
    ''' </summary>
    Public novaEntrada As Boolean
    Public novaSaida As Boolean
    Public anoValido As Boolean

    'Desc: para controle da tecla end do grid livro - somente na funcao procuraNovo/frmLivro
    Public cliqueGridLivro As Boolean

    'Desc: na validacao do numerico para nao ir para o preventDefault e nao abrir a planilha de calculadora do windows, bloqueando o programa
    Public nonNumberEntered As Boolean

    'Desc: Ao incluir um ajuste de dia anterior tenho que refazer os saldos do livro
    Public refazerSaldos As Boolean
    Public limparLivro As Boolean

    'Desc: flag para indicar se existe table/trigger/generator_table do sfirebird
    Public saveMsg As Boolean
    Public existeGen As Boolean
    Public existeTrig As Boolean

    'Desc: Usado no frmlivro para onde direcionar o eventocell para obter o historico, pelo index do Grid
    Public indexGridLivro As Integer

    'Desc: Usado para informações do livro especialmente para o row que for selecionado, indice e para o id
    Public intIdLivro As Long
    ''' <summary>
    ''' Set by GetDiaMovimentoInicialFinal to column 0 of the first movement row.
    ''' </summary>
    Public idLivroSaldoInicial As Long

    'Desc: Usado do frmLivro para outro formulario ou procedimento com a data selecionada
    Public diaSelGridLivro As Date
    Public saldoSelecionado As Decimal
    Public SaldoAnteriorSel As Decimal

    'Desc: Usado quando se faz uma inclusao de dia anterior ao primeiro movimento, para guarda-lo
    Public decSaldoAnterior As Decimal
    Public dteDiaAnterior As Date
    Public intIdLastDay As Long

    'Desc: Para multi-livro anual - indice do combo e ano selecionado com base na lista  arrLivroVersao. Uso no frmlivroAgrupador
    Public indexAnoMultiLivro As Integer
    Public anoSelecionado As Integer
    Public mesSelecionado As Integer
    Public anoParaExcluir As Integer

    'Desc: Para armazenar primeira e ultima data e respectivos saldos
    Public dteInicialLivro, dteFinalLivro As Date
    ''' <summary>
    ''' GetDiaMovimentoInicialFinal sets both balances to 0 before each read, so a failed read
    ''' leaves zeros rather than stale values.
    ''' </summary>
    Public dblSaldoInicial As Double
    Public dblSaldoFinal As Double

    'Para Livro: terminal ou rede local a empresa para imprimir no relatório através do .net (report .rpt)
    Public strNomeEmpresa As String = String.Empty
    Public strEndEmpresa As String = String.Empty
    Public strCnpjEmpresa As String = String.Empty
    Public strTelEmpresa As String
    Public strCidadeEmpresa As String

    'Desc: Arquivo config: escolher empresa ou client_server, posição da janela e config impressora (6/80/Fiscal)
    Public strNomeEmpresaOriginal As String = "Empresa - menu Cadastrar/Empresa"
    Public strEndEmpresaOriginal As String = "Endereço-menu idem"
    Public strCpfEmpresaOriginal As String = "111.222.333-44"
    ''' <summary>
    ''' Factory window values copied back by WriteConfigFile_Padrao and written into a newly created
    ''' XML config.
    ''' </summary>
    Public xOrigemOriginal As Integer = 0
    Public yOrigemOriginal As Integer = 0
    Public wSizeOriginal As Integer = 1020
    Public hSizeOriginal As Integer = 730

    'Para Saldo anterior, saldo atual etc... para relatorio Razao simples
    Public strSaldoAnterior, strSaldoFinalAnual As String
    Public reportIndex As Integer

    'Desc: Guardar o saldoFinal-saldoAtual de cada dia sendo processado, para ir comparando e definir entrada/saida
    Public saldoAtual, saldoAnterior As Decimal
    ''' <summary>
    ''' Three access flags, indexes 0 to 2. ValidarSenha_em_AutorDLL sets all three to 1 when it
    ''' grants access without a prompt; otherwise it reads them back after frmSenhaCheck closes, and
    ''' only element 0 equal to 1 grants access.
    ''' </summary>
    Public arrSenha(2) As Integer
    Public senhaMasterOk As Boolean
    ''' <summary>
    ''' Default password. It is written into a new autor.dll, returned when the file cannot be
    ''' opened, and grants access without the dialog when the stored password equals it.
    ''' </summary>
    Public strSenhaMaster As String = "livrocaixamaster1"
    ''' <summary>
    ''' Placeholder serial. It carries the LC prefix, so it passes the Like "LC*" test in the
    ''' author.dll readers.
    ''' </summary>
    Public strSerialStandard As String = "LC12345678"
    ''' <summary>
    ''' Six-digit installation number assigned when an installation file cannot be written.
    ''' </summary>
    Public strNumInstalacaoStandard As String = "123456"

    'Usado para criar o numero de instalacao, gerado no LoadProjeto e comparado no serial Autorize
    Public strNumeroInstalacaoAuthor, strNumeroInstalacaoRFthor As String

    'STRINGS DE MESG
    Public MsgCorrompido As String = "Operação NÃO realizada!" + vbCrLf + "O Serial de ativação parece corrompido ou inválido" + vbCrLf + "Por favor, veja no menu Serial/Obter Serial como proceder."
    ''' <summary>
    ''' The message texts on this and the next lines are used as prefixes, with the exception
    ''' message appended after them.
    ''' </summary>
    Public MsgRFthor As String = "Erro ao configurar o programa (access denied-frmLoad-BU)."
    Public MsgAuthor As String = "Erro ao configurar o programa (access denied-frmLoad-AU)."
    Public MsgSerial As String = "Erro ao configurar o programa (access denied-Serial Input)."
    Public MsgAtualizado As String = "LivroCaixa atualizado com sucesso!"
    Public MsgLivro As String = "LivroCaixa..."

    '10mar17 - para valicao do genuino - no momento do install coloca-se o nro instalacao e nro cliques padrao
    'msm usos para licensiar a versao Firebird
    Public arrCifra() As String = {"3h", "f0", "E3", "f1", "fA", "EA", "3E", "0A", "1E", "E1"}
    Public arrRecibo(5) As String
    Public arrParametros(10) As String
    'Usuario e senha do servidor Firebird: linhas ServerUser e ServerPassword do arquivo config
    Public strUsuarioServer As String = "SYSDBA"
    ''' <summary>
    ''' Replaced by the ServerPassword line of the text config and written back by Write_configTXT.
    ''' </summary>
    Public strSenhaServer As String = "masterkey"
    ''' <summary>
    ''' Ends with 'Database=', so a database path can be appended straight to it.
    ''' </summary>
    Public strConexaoServer_NotEmbedded As String = "Datasource=localhost;Port=3050;Dialect=3;Charset=NONE;Role=;Connection lifetime=15;Pooling=true;MinPoolSize=0;MaxPoolSize=50;Packet Size=8192;ServerType=0;Database="

    '10abr2018. para manipular a inclusao dos arquivos entradasaida e saldo dos varios anos
    Public anoAincluir As Integer
    Public razaoDetalhes As Boolean

    ''' <summary>
    ''' Makes sure rfxthor.dll in the program folder holds a hex-encoded click count. It reads line
    ''' one, decodes each pair of hex digits to a character, and requires the result to parse as an
    ''' Integer. A missing file, a read error or a bad value makes it recreate the file with the
    ''' count '0' and return True; it returns False only when that write fails.
    ''' </summary>
    Function VerificarRFXthorDll() As Boolean
        Dim file As FileInfo
        Dim DataLeitura As Boolean = False

        Dim rfxthorFileName As String = System.Windows.Forms.Application.StartupPath
        rfxthorFileName += "\rfxthor.dll"
        file = New FileInfo(rfxthorFileName)

        'Desc: Se o arquivo rfxthor.dll existir, verifique o numero de cliques
        If file.Exists Then
            Dim streader As StreamReader

            Try
                ' The file holds only hex digits, so reading it with the ANSI code page matches
                ' the StreamWriter that writes it.
                streader = New StreamReader(rfxthorFileName, System.Text.Encoding.Default, False)

                'Desc: Le o numero de cliques
                Try
                    ' On an empty file ReadLine gives Nothing; the decode loop then does nothing,
                    ' and parsing the empty result throws, which marks the file for recreation.
                    strCliquesPermitidos = streader.ReadLine
                Catch exn As Exception
                    DataLeitura = True
                End Try

                'Desc: Le o numero de cliques, ou numero de permissoes de inicializacao
                Try
                    Dim k As Integer
                    Dim ni As String = String.Empty
                    ' Two hex digits make one character: '3135' becomes Chr(&H31) & Chr(&H35),
                    ' which is '15'. An odd final digit is decoded on its own by Mid.
                    For k = 1 To Len(strCliquesPermitidos) Step 2
                        ni = ni + Chr(CInt("&H" + Mid(strCliquesPermitidos, k, 2)))
                    Next k
                    strCliquesPermitidos = ni
                    ' The parsed value is thrown away; the call only rejects text that is not an
                    ' integer.
                    Dim numClique_Temp As Integer = Integer.Parse(strCliquesPermitidos)
                Catch ex As Exception
                    DataLeitura = True
                Finally
                    ' The reader is closed here, so the file is free to be overwritten below.
                    streader.Close()
                End Try
            Catch exo As Exception
                DataLeitura = True
            End Try
        End If

        'Desc: Ocorre na primeira vez apenas
        If Not file.Exists Or DataLeitura Then
            ' Also reached after any failed read. FileMode.Create truncates, so a corrupt file is
            ' replaced.
            Dim fsWrite As New FileStream(rfxthorFileName, FileMode.Create, FileAccess.Write)
            Dim strwrite As New StreamWriter(fsWrite)
            Dim i As Integer
            Dim strInst As String

            ' Asc('0') is 48, which Hex turns into '30', so the new file holds the single line
            ' '30'.
            strCliquesPermitidos = "0"
            strInst = String.Empty
            For i = 1 To Len(strCliquesPermitidos)
                strInst = strInst & Hex(Asc(Mid(strCliquesPermitidos, i, 1)))
            Next i

            Try
                strwrite.WriteLine(strInst)
                strwrite.Close()
            Catch ex As Exception
                ' The write failed, so the count is reported as cliquesPermitidos + 1 instead of
                ' the zero that could not be saved.
                Dim numClique_atual As Integer = Convert.ToInt32(cliquesPermitidos)
                strCliquesPermitidos = Convert.ToString(numClique_atual + 1)
                MsgBox(MsgRFthor + "O sistema retornou: -VerificarRFxDl- " + ex.Message, MsgBoxStyle.Information, "Erro...")
                Return False
            Finally
                strwrite.Close()
            End Try
        End If

        Return True
    End Function

    ''' <summary>
    ''' Same read-or-recreate pattern, but the file sits in the user's roaming application-data
    ''' folder and holds two hex lines: the six-digit installation number, then the click count.
    ''' Either line failing to decode, or a number that is not six characters long, triggers
    ''' recreation with a fresh time-derived number and a zero count.
    ''' </summary>
    Function exclOLD_VerificarRFthorDll() As Boolean
        Dim file As FileInfo
        Dim DataLeitura As Boolean = False

        ' GetFullPath normalises the special-folder path before the file name is added.
        Dim rfthorFileName As String = Path.GetFullPath(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData))
        rfthorFileName += "\RFthor.dll"
        file = New FileInfo(rfthorFileName)

        'Desc: Se o arquivo rfthor.dll existir, verifique o numero de cliques
        If file.Exists Then
            'Desc: File exist - Read Data and Clicks
            Dim streader As StreamReader

            Try
                streader = New StreamReader(rfthorFileName, System.Text.Encoding.Default, False)

                'Desc: Le o numero de serial
                Try
                    ' Both lines are read before either is decoded; a missing second line leaves
                    ' Nothing, and the click parse further down then fails.
                    strNumeroInstalacaoRFthor = streader.ReadLine
                    strCliquesPermitidos = streader.ReadLine

                    Dim k As Integer
                    Dim strDeHex As String = String.Empty
                    Dim ni As String = String.Empty

                    'PRIMEIRO CONVERTE PARA STRING
                    For k = 1 To Len(strNumeroInstalacaoRFthor) Step 2
                        strDeHex = "&H" + Mid(strNumeroInstalacaoRFthor, k, 2)
                        ni = ni + Chr(CInt(strDeHex))
                    Next k
                    strNumeroInstalacaoRFthor = ni

                    'SEGUNDO VERIFICA O TAMANHO
                    If (strNumeroInstalacaoRFthor.Length = 6) Then
                        'TERCEIRO CONVERTE PARA INTEIRO COM int.parse
                        Dim numInstalacao_Temp As Integer = Integer.Parse(strNumeroInstalacaoRFthor)
                    Else
                        DataLeitura = True
                    End If
                Catch exn As Exception
                    DataLeitura = True
                End Try

                'Desc: Le o numero de cliques, ou numero de permissoes de inicializacao
                Try
                    Dim k As Integer
                    Dim strDeHex As String = String.Empty
                    Dim ni As String = String.Empty
                    For k = 1 To Len(strCliquesPermitidos) Step 2
                        strDeHex = "&H" + Mid(strCliquesPermitidos, k, 2)
                        ni = ni + Chr(CInt(strDeHex))
                    Next k
                    strCliquesPermitidos = ni
                    ' As in the first line, the parsed value only proves the decoded count is an
                    ' integer.
                    Dim numClique_Temp As Integer = Integer.Parse(strCliquesPermitidos)
                Catch ex As Exception
                    DataLeitura = True
                Finally
                    streader.Close()
                End Try
            Catch exo As Exception
                DataLeitura = True
            End Try
        End If

        'Desc: Ocorre na primeira vez apenas, data de install e ir etc...
        If Not file.Exists Or DataLeitura Then
            ' A regenerated installation number differs from the one author.dll may hold, so a
            ' later author check will see a mismatch and rewrite that file too.
            Dim fsWrite As New FileStream(rfthorFileName, FileMode.Create, FileAccess.Write)
            Dim strwrite As New StreamWriter(fsWrite)

            Dim momentoInstall As String = Now.ToString
            Dim minutes, hours As Integer
            ' The installation number is built from the clock: characters three and four of
            ' Year+Second, then Month+Minute and Day+Hour each padded to two digits. Month+Minute
            ' is at most 71 and Day+Hour at most 54, so the result is always six digits;
            ' Year+Second 2047, Month+Minute 18 and Day+Hour 9 give '471809'.
            hours = Now.Day + Now.Hour
            minutes = Now.Month + Now.Minute
            Dim seconds As Integer
            seconds = Now.Year + Now.Second
            Dim secondStr As String = Convert.ToString(seconds)
            ' Substring(2, 2) keeps the third and fourth digits of the four-digit sum, for example
            ' '47' from 2047.
            secondStr = secondStr.Substring(2, 2)
            strNumeroInstalacaoRFthor = secondStr  'ano
            strNumeroInstalacaoRFthor += Format(minutes, "0#")  'mes
            strNumeroInstalacaoRFthor += Format(hours, "0#")  'dia

            Dim i As Integer
            Dim strInst, strCliques As String

            strInst = String.Empty
            For i = 1 To Len(strNumeroInstalacaoRFthor)
                strInst = strInst & Hex(Asc(Mid(strNumeroInstalacaoRFthor, i, 1)))
            Next i

            strCliquesPermitidos = "0"
            strCliques = String.Empty
            For i = 1 To Len(strCliquesPermitidos)
                strCliques = strCliques & Hex(Asc(Mid(strCliquesPermitidos, i, 1)))
            Next i

            Try
                strwrite.WriteLine(strInst)
                strwrite.WriteLine(strCliques)
                strwrite.Close()
            Catch ex As Exception
                ' Write failure: the in-memory number falls back to the standard one, and the
                ' count is pushed past the limit.
                strNumeroInstalacaoRFthor = strNumInstalacaoStandard
                Dim numClique_atual As Integer = Convert.ToInt32(cliquesPermitidos)
                strCliquesPermitidos = Convert.ToString(numClique_atual + 1)
                MsgBox(MsgRFthor + "O sistema retornou: " + ex.Message, MsgBoxStyle.Information, "Erro...")
                Return False
            Finally
                strwrite.Close()
            End Try
        End If

        Return True
    End Function

    ''' <summary>
    ''' Reads or creates rfthor.dll in the program folder, whose single line is the hex-encoded
    ''' six-digit installation number, and leaves the decoded number in strNumeroInstalacaoRFthor
    ''' for VerificarAuthorDll. A missing file, an unreadable line, or a value that is not six
    ''' characters parsing as an Integer regenerates the number from the clock and rewrites the
    ''' file. It returns False only when that write fails, after assigning the standard number.
    ''' </summary>
    Function VerificarRFthorDll() As Boolean
        Dim file As FileInfo
        Dim dataInstalacao As Boolean = False

        'Desc: Informação armazenada com criptografia binária do aaaammdd em hexa
        Dim rfthorFileName As String = System.Windows.Forms.Application.StartupPath
        rfthorFileName += "\rfthor.dll"
        file = New FileInfo(rfthorFileName)

        ' When the file exists, the code tries to read it; every failure path only sets
        ' dataInstalacao so the file is rebuilt below.
        If file.Exists Then
            Dim strDeHex As String = String.Empty
            Dim ni As String = String.Empty
            Dim strReader As StreamReader

            'Desc: Se o arquivo rfthor.dll existir, verifique o data
            Try
                strReader = New StreamReader(rfthorFileName, System.Text.Encoding.Default, False)

                'Desc: Le o numero de data de install
                Try
                    ' ReadLine on an empty file gives Nothing; Len(Nothing) is 0, the decoded text
                    ' stays empty, and the length test below flags the file.
                    strNumeroInstalacaoRFthor = strReader.ReadLine
                    For k = 1 To Len(strNumeroInstalacaoRFthor) Step 2
                        strDeHex = "&H" + Mid(strNumeroInstalacaoRFthor, k, 2)
                        ni = ni + Chr(CInt(strDeHex))
                    Next k
                    strNumeroInstalacaoRFthor = ni

                    ' A file edited to hold, say, five digits fails here, not at parse time.
                    If (strNumeroInstalacaoRFthor.Length = 6) Then
                        Dim numInstalacao_Temp As Integer = Integer.Parse(strNumeroInstalacaoRFthor)
                    Else
                        dataInstalacao = True
                    End If

                Catch exn As Exception
                    ' The Finally below still closes the reader before the rewrite opens the same
                    ' file.
                    dataInstalacao = True  'Desc: Arquivo corrompido: força exclusao e recriação
                Finally
                    strReader.Close()
                End Try

            Catch exo As Exception
                dataInstalacao = True  'Desc: Arquivo corrompido: força exclusao e recriação
            End Try
        End If

        'Desc: Ocorre na primeira vez apenas, data de install e ir etc...
        If Not file.Exists Or dataInstalacao Then
            ' FileMode.Create replaces any existing content, so only the new number remains.
            Dim fsWrite As New FileStream(rfthorFileName, FileMode.Create, FileAccess.Write)
            Dim strwrite As New StreamWriter(fsWrite)

            Dim momentoInstall As String = Now.ToString
            Dim minutes, hours As Integer
            ' Same time-derived construction as in exclOLD_VerificarRFthorDll, always six digits
            ' long.
            hours = Now.Day + Now.Hour
            minutes = Now.Month + Now.Minute
            Dim seconds As Integer
            seconds = Now.Year + Now.Second
            Dim secondStr As String = Convert.ToString(seconds)
            secondStr = secondStr.Substring(2, 2)
            strNumeroInstalacaoRFthor = secondStr  'ano
            strNumeroInstalacaoRFthor += Format(minutes, "0#")  'mes
            strNumeroInstalacaoRFthor += Format(hours, "0#")  'dia

            Dim k As Integer
            Dim strDeHex As String = String.Empty
            Dim nonCriptedString As String = String.Empty

            'PRIMEIRO CONVERTE PARA STRING
            For k = 1 To Len(strNumeroInstalacaoRFthor)
                ' Each digit '0' to '9' becomes '30' to '39', so a six-digit number produces a
                ' twelve-character line; '471809' is written as '343731383039'.
                strDeHex = Hex(Asc(Mid(strNumeroInstalacaoRFthor, k, 1)))
                nonCriptedString = nonCriptedString & strDeHex
            Next k

            Try
                strwrite.WriteLine(nonCriptedString)
                strwrite.Close()
            Catch ex As Exception
                ' The standard number replaces the generated one, because the generated one could
                ' not be saved.
                strNumeroInstalacaoRFthor = strNumInstalacaoStandard
                MsgBox(MsgRFthor + "O sistema retornou: -VerifButhDl- " + ex.Message, MsgBoxStyle.Information, "Erro...")
                Return False
            Finally
                strwrite.Close()
            End Try
        End If
        Return True
    End Function

    ''' <summary>
    ''' Reads author.dll, two hex lines holding the serial and a copy of the installation number,
    ''' and checks the copy against strNumeroInstalacaoRFthor, so VerificarRFthorDll has to run
    ''' first. strNumeroSerial is first reset to the placeholder, so a missing file is written with
    ''' it. A serial without the LC prefix is replaced by the placeholder. A copied number that is
    ''' mismatched, non-numeric or not six characters, or any read error, makes the file be
    ''' rewritten with the current serial and the RFthor number. It returns False only when that
    ''' rewrite fails.
    ''' </summary>
    Function VerificarAuthorDll() As Boolean
        Dim file As FileInfo
        Dim dataErrada As Boolean

        'Desc: Se o numeroSerial é invalido em qualquer momento, tenho que corrompe-lo para nao permitir acesso
        'Verificar a consistencia me retornara serialValido para liberar ou nao.
        strNumeroSerial = strSerialStandard

        'Informação armazenada com criptografia binária do aaaammdd em hexa
        Dim author As String = Application.StartupPath + "\author.dll"
        ' FileInfo takes its Exists value when created, so the later test uses this snapshot even
        ' after the file is read.
        file = New FileInfo(author)

        'Desc: gerar valores padrao anteriormente a leitura
        If file.Exists Then
            'Desc: Se o arquivo author.dll existir, verifique o clique
            'File exist - Read Data and Clicks - Leio o numero de serial e o servidor e cliente
            If file.Exists Then
                Dim fStreamRead As StreamReader
                Dim prvKey As String
                Dim strDeHex As String = String.Empty

                Try
                    fStreamRead = New StreamReader(author, System.Text.Encoding.Default, False)
                    Try
                        ' The serial is on the first line and the installation copy on the second,
                        ' both hex-encoded.
                        strNumeroSerial = fStreamRead.ReadLine
                        strNumeroInstalacaoAuthor = fStreamRead.ReadLine

                        prvKey = String.Empty
                        ' The pairwise hex decoding is the same as in the other install files; an
                        ' invalid pair makes CInt throw, which marks the file as wrong.
                        For k = 1 To Len(strNumeroSerial) Step 2
                            strDeHex = "&H" + Mid(strNumeroSerial, k, 2)
                            prvKey = prvKey + Chr(CInt(strDeHex))
                        Next k
                        strNumeroSerial = prvKey
                        ' Under Option Compare Text, Like ignores case, so 'lc' or 'Lc' prefixes
                        ' also pass.
                        If strNumeroSerial Like "LC*" Then
                        Else
                            strNumeroSerial = strSerialStandard
                            dataErrada = True
                        End If

                        prvKey = String.Empty
                        For k = 1 To Len(strNumeroInstalacaoAuthor) Step 2
                            strDeHex = "&H" + Mid(strNumeroInstalacaoAuthor, k, 2)
                            prvKey = prvKey + Chr(CInt(strDeHex))
                        Next k
                        strNumeroInstalacaoAuthor = prvKey

                        ' Six characters that parse as an Integer are still not enough; they also
                        ' have to equal the RFthor number.
                        If strNumeroInstalacaoAuthor.Length = 6 Then
                            Dim numInstalacao_Temp As Integer = Integer.Parse(strNumeroInstalacaoAuthor)

                            ' A mismatch means the two files disagree, for example after
                            ' rfthor.dll was regenerated; the decoded serial is kept and rewritten
                            ' with the new number.
                            If strNumeroInstalacaoAuthor <> strNumeroInstalacaoRFthor Then
                                dataErrada = True  'Desc: Arquivo corrompido: força exclusao e recriação
                            End If
                        Else
                            dataErrada = True  'Desc: Arquivo corrompido: forca a exclusao e recriação
                        End If

                    Catch exn As Exception
                        dataErrada = True  'Desc: Arquivo corrompido: força exclusao e recriação
                    Finally
                        fStreamRead.Close()
                    End Try

                Catch exo As Exception
                    dataErrada = True  'Desc: Arquivo corrompido: força exclusao e recriação
                End Try
            End If
        End If

        'Desc: Ocorre apenas na primeira vez, recriando
        If Not file.Exists Or dataErrada Then
            ' When dataErrada is set, strNumeroSerial is either the decoded LC serial or the
            ' placeholder, and that value is what gets written.
            Dim fsWrite As New FileStream(author, FileMode.Create, FileAccess.Write)
            Dim strwrite As New StreamWriter(fsWrite)

            ' The rewritten file copies the RFthor number, so the next run's comparison passes.
            strNumeroInstalacaoAuthor = strNumeroInstalacaoRFthor
            Dim i, k As Integer
            Dim strInst As String
            Dim strInst2 As String

            ' Both lines use the same encoding as CodificarSenha: two hex digits per character
            ' with no separators.
            strInst = String.Empty
            For i = 1 To Len(strNumeroSerial)
                strInst = strInst & Hex(Asc(Mid(strNumeroSerial, i, 1)))
            Next i
            strInst2 = String.Empty
            For k = 1 To Len(strNumeroInstalacaoAuthor)
                strInst2 = strInst2 & Hex(Asc(Mid(strNumeroInstalacaoAuthor, k, 1)))
            Next k

            Try
                strwrite.WriteLine(strInst)
                strwrite.WriteLine(strInst2)
            Catch ex As Exception
                ' In-memory values fall back to the placeholder serial and the RFthor number,
                ' matching what the file would have held.
                strNumeroSerial = strSerialStandard
                strNumeroInstalacaoAuthor = strNumeroInstalacaoRFthor
                MsgBox(MsgAuthor + "O sistema retornou: " + ex.Message, MsgBoxStyle.Information, "Erro...")
                Return False
            Finally
                strwrite.Close()
            End Try
        End If
        Return True
    End Function

    ''' <summary>
    ''' Does the same read, compare and rewrite of author.dll as VerificarAuthorDll: an LC serial on
    ''' line one, and on line two a six-digit installation number that must equal
    ''' strNumeroInstalacaoRFthor, with the file recreated on any mismatch or error.
    ''' </summary>
    Function VerificarAuthorDll_Old_set2015() As Boolean
        Dim file As FileInfo
        Dim dataErrada As Boolean

        'Desc: Se o numeroSerial é invalido em qualquer momento, tenho que corrompe-lo para nao permitir acesso
        'Verificar a consistencia me retornara serialValido para liberar ou nao.
        strNumeroSerial = strSerialStandard

        'Informação armazenada com criptografia binária do aaaammdd em hexa
        Dim author As String = Application.StartupPath + "\author.dll"
        file = New FileInfo(author)

        'Desc: gerar valores padrao anteriormente a leitura
        If file.Exists Then
            'Desc: Se o arquivo author.dll existir, verifique o clique
            'File exist - Read Data and Clicks - Leio o numero de serial e o servidor e cliente
            If file.Exists Then
                Dim fStreamRead As StreamReader
                Dim prvKey As String
                Dim strDeHex As String = String.Empty

                Try
                    fStreamRead = New StreamReader(author, System.Text.Encoding.Default, False)
                    Try
                        strNumeroSerial = fStreamRead.ReadLine
                        strNumeroInstalacaoAuthor = fStreamRead.ReadLine

                        prvKey = String.Empty
                        For k = 1 To Len(strNumeroSerial) Step 2
                            strDeHex = "&H" + Mid(strNumeroSerial, k, 2)
                            prvKey = prvKey + Chr(CInt(strDeHex))
                        Next k
                        strNumeroSerial = prvKey
                        If strNumeroSerial Like "LC*" Then
                        Else
                            strNumeroSerial = strSerialStandard
                            dataErrada = True
                        End If

                        prvKey = String.Empty
                        For k = 1 To Len(strNumeroInstalacaoAuthor) Step 2
                            strDeHex = "&H" + Mid(strNumeroInstalacaoAuthor, k, 2)
                            prvKey = prvKey + Chr(CInt(strDeHex))
                        Next k
                        strNumeroInstalacaoAuthor = prvKey

                        If strNumeroInstalacaoAuthor.Length = 6 Then
                            Dim numInstalacao_Temp As Integer = Integer.Parse(strNumeroInstalacaoAuthor)

                            If strNumeroInstalacaoAuthor <> strNumeroInstalacaoRFthor Then
                                dataErrada = True  'Desc: Arquivo corrompido: força exclusao e recriação
                            End If
                        Else
                            dataErrada = True  'Desc: Arquivo corrompido: forca a exclusao e recriação
                        End If

                    Catch exn As Exception
                        dataErrada = True  'Desc: Arquivo corrompido: força exclusao e recriação
                    Finally
                        fStreamRead.Close()
                    End Try

                Catch exo As Exception
                    dataErrada = True  'Desc: Arquivo corrompido: força exclusao e recriação
                End Try
            End If
        End If

        'Desc: Ocorre apenas na primeira vez, recriando
        If Not file.Exists Or dataErrada Then
            Dim fsWrite As New FileStream(author, FileMode.Create, FileAccess.Write)
            Dim strwrite As New StreamWriter(fsWrite)

            strNumeroInstalacaoAuthor = strNumeroInstalacaoRFthor
            Dim i, k As Integer
            Dim strInst As String
            Dim strInst2 As String

            strInst = String.Empty
            For i = 1 To Len(strNumeroSerial)
                strInst = strInst & Hex(Asc(Mid(strNumeroSerial, i, 1)))
            Next i
            strInst2 = String.Empty
            For k = 1 To Len(strNumeroInstalacaoAuthor)
                strInst2 = strInst2 & Hex(Asc(Mid(strNumeroInstalacaoAuthor, k, 1)))
            Next k

            Try
                strwrite.WriteLine(strInst)
                strwrite.WriteLine(strInst2)
            Catch ex As Exception
                strNumeroSerial = strSerialStandard
                strNumeroInstalacaoAuthor = strNumeroInstalacaoRFthor
                MsgBox(MsgAuthor + "O sistema retornou: " + ex.Message, MsgBoxStyle.Information, "Erro...")
                Return False
            Finally
                strwrite.Close()
            End Try
        End If
        Return True
    End Function

    ''' <summary>
    ''' Variant of the author.dll check in which only the serial line is hex-decoded; the
    ''' installation line is compared exactly as stored, so it must hold the six plain digits. The
    ''' number is written back unencoded to match. strNumeroSerial is not reset before reading, so a
    ''' missing file is recreated from the serial already in memory.
    ''' </summary>
    Function exclOLD_VerificarAuthorDll() As Boolean
        Dim file As FileInfo
        Dim dataErrada As Boolean

        'Informação armazenada com criptografia binária do aaaammdd em hexa
        Dim author As String = Application.StartupPath + "\author.dll"
        file = New FileInfo(author)

        'Desc: gerar valores padrao anteriormente a leitura
        If file.Exists Then
            'Desc: Se o arquivo author.dll existir, verifique o clique
            'File exist - Read Data and Clicks - Leio o numero de serial e o servidor e cliente
            If file.Exists Then
                Dim fStreamRead As StreamReader
                Dim prvKey As String
                Dim strDeHex As String = String.Empty

                Try
                    fStreamRead = New StreamReader(author, System.Text.Encoding.Default, False)
                    Try
                        strNumeroSerial = fStreamRead.ReadLine
                        strNumeroInstalacaoAuthor = fStreamRead.ReadLine

                        prvKey = String.Empty
                        For k = 1 To Len(strNumeroSerial) Step 2
                            strDeHex = "&H" + Mid(strNumeroSerial, k, 2)
                            prvKey = prvKey + Chr(CInt(strDeHex))
                        Next k
                        strNumeroSerial = prvKey
                        If strNumeroSerial Like "LC*" Then
                        Else
                            strNumeroSerial = strSerialStandard
                            dataErrada = True
                        End If

                        'Desc: Valida o numero de instalacao auth com rfthor, confirmando se nao houve alguma alteracao
                        If strNumeroInstalacaoAuthor.Length = 6 Then
                            ' The stored line is used as plain text, so a hex-encoded number here
                            ' fails the six-character test and forces a rewrite in plain form.
                            Dim numInstalacao_Temp As Integer = Integer.Parse(strNumeroInstalacaoAuthor)

                            If strNumeroInstalacaoAuthor <> strNumeroInstalacaoRFthor Then
                                dataErrada = True  'Desc: Arquivo corrompido: força exclusao e recriação
                            End If
                        Else
                            dataErrada = True  'Desc: Arquivo corrompido: forca a exclusao e recriação
                        End If

                    Catch exn As Exception
                        dataErrada = True  'Desc: Arquivo corrompido: força exclusao e recriação
                    Finally
                        fStreamRead.Close()
                    End Try

                Catch exo As Exception
                    dataErrada = True  'Desc: Arquivo corrompido: força exclusao e recriação
                End Try
            End If
        End If

        'Desc: Ocorre apenas na primeira vez, recriando
        If Not file.Exists Or dataErrada Then
            Dim fsWrite As New FileStream(author, FileMode.Create, FileAccess.Write)
            Dim strwrite As New StreamWriter(fsWrite)

            'Desc: Para criar o Serial, faço o contrario e passo o serial em hex
            strNumeroInstalacaoAuthor = strNumeroInstalacaoRFthor
            Dim k As Integer
            Dim strDeHex As String = String.Empty
            Dim nonCriptedString As String = String.Empty
            ' Only the serial is hex-encoded before writing.
            For k = 1 To Len(strNumeroSerial)
                strDeHex = Hex(Asc(Mid(strNumeroSerial, k, 1)))
                nonCriptedString = nonCriptedString & strDeHex
            Next k

            Try
                strwrite.WriteLine(nonCriptedString)
                ' The second line is written as plain digits, matching the undecoded read above.
                strwrite.WriteLine(strNumeroInstalacaoAuthor)
            Catch ex As Exception
                strNumeroSerial = strSerialStandard
                strNumeroInstalacaoAuthor = strNumeroInstalacaoRFthor
                MsgBox(MsgAuthor + "O sistema retornou: " + ex.Message, MsgBoxStyle.Information, "Erro...")
                Return False
            Finally
                strwrite.Close()
            End Try
        End If

        Return True
    End Function

    ''' <summary>
    ''' Checks the serial in memory by arithmetic. After the 'LC' prefix, the rest is read as a
    ''' hexadecimal number, a fixed constant is subtracted, and the difference must be an exact
    ''' multiple of the installation number. If the hex part equals the constant plus 7 times the
    ''' installation number, the remainder is 0 and the result is True.
    ''' </summary>
    Function exclOLD_ValidaKeyME_MegaMax() As Boolean
        Dim strFindString As String = strNumeroSerial
        ' Substring(0, 2) throws on a serial shorter than two characters, and nothing here catches
        ' it.
        Dim strFindString2 As String = strFindString.Substring(0, 2)
        If strFindString2 = "LC" Then
        Else
            Return False
        End If

        Dim longRes, lngrfthor, lngauthor As Long
        Dim strRes, strrfthor, strauthor As String
        Dim nroLetras As Integer
        Dim intClique As Integer

        nroLetras = strFindString.Length
        strauthor = strFindString.Substring(2)
        strRes = "&H" + strauthor

        'TESTE1:  VERIFICA SE O SERIAL FOI MODIFICADO ENTRE authorDLL e rfthorDLL
        lngauthor = CLng(strRes)
        'rfthor=instalacao=&H73726D6E
        strrfthor = "&H73726D6E"
        ' CLng of text starting with '&H' parses it as hexadecimal, which is how both the serial
        ' part and the constant become numbers.
        lngrfthor = CLng(strrfthor)
        longRes = lngauthor - lngrfthor

        'TESTE2:  analisar o restante da divisão de serial-&H73726D6E pelo numero de instalacao
        intClique = Integer.Parse(strNumeroInstalacaoRFthor)
        Dim blnClique As Long
        ' Mod on Long values; a zero installation number would make this throw a division error
        ' rather than return False.
        blnClique = longRes Mod intClique
        If blnClique = 0 Then
        Else
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' Validates the in-memory serial in one of two formats, chosen by its third character. With
    ''' 'X' it holds an expiry date in hex form, offset by a fixed constant, and passes while that
    ''' date is today or later. Any other serial needs the 'LC' prefix and must pass the
    ''' divisibility test against the installation number.
    ''' </summary>
    Function ValidaSerialGarvaTix_semUso() As Boolean
        Dim strFindString As String = strNumeroSerial

        'TESTE LivroCaixa RF Full version
        Dim strRfthor As String
        Dim auth As Long
        Dim clientserver As String
        strRfthor = "&H73726D6E"   'rfthor=instalacao=&H73726D6E
        auth = CLng(strRfthor)
        ' Substring(2, 1) throws for serials shorter than three characters.
        clientserver = strFindString.Substring(2, 1)
        If clientserver = "X" Then
            Dim numeroString As String
            Dim serial As Long

            'BUCANDO AAAAMMDD
            numeroString = strFindString.Substring(3, strFindString.Length - 3)
            ' The hex digits after the three-character prefix, minus the constant, give a decimal
            ' number read as d[d]MMYYYY: the last four digits are the year, the two before them
            ' the month, and the leading one or two digits the day.
            numeroString = "&H" + numeroString
            serial = CLng(numeroString)
            serial = serial - auth
            Dim serialStr As String = serial.ToString
            Dim serialLen As Integer = serialStr.Length
            Dim data, year As String
            year = serialStr.Substring(serialLen - 4, 4)
            data = serialStr.Substring(serialLen - 6, 2) + "/" + year
            ' A seven-digit value has a one-digit day, which is padded with a leading zero:
            ' 'dMMYYYY' becomes '0d/MM/YYYY'; an eight-digit value is split as 'dd/MM/YYYY'.
            If serialLen = 7 Then
                data = serialStr.Substring(0, 1) + "/" + data
                data = "0" + data
            Else
                data = serialStr.Substring(0, 2) + "/" + data
            End If
            Dim diaIns As Date
            ' TryParse uses the current culture, so the day-first text is read as intended only
            ' under a day-first culture. A failed parse leaves Date.MinValue, which is before
            ' today and gives False.
            Date.TryParse(data, diaIns)

            If diaIns.Date >= Now.Date Then
                ' The comparison uses dates only, so the expiry day itself still passes.
                Return True
            Else
                Return False
            End If
        End If

        Dim prefix As String
        Dim serialLength As Integer
        Dim strPREFIXO As String
        Dim result, remainder As Long
        Dim nrofserial As String
        Dim lngserialstr As Long
        Dim intNrofserial As Integer

        'copies serial
        serialLength = strFindString.Length
        ' From here on the serial must start with the exact text 'LC'.
        prefix = strFindString.Substring(0, 2)
        If prefix = "LC" Then
        Else
            Return False
        End If
        ' Everything after the prefix is read as the hex number.
        nrofserial = strFindString.Substring(2)
        strPREFIXO = "&H" + nrofserial
        Try
            lngserialstr = CLng(strPREFIXO)
        Catch ex As Exception
            ' Text that is not valid hex falls back to 12345678 and still goes through the
            ' remainder test.
            lngserialstr = 12345678
        End Try

        result = lngserialstr - auth
        ' Integer.Parse throws if the installation number is empty or not numeric; nothing here
        ' catches that.
        intNrofserial = Integer.Parse(strNumeroInstalacaoRFthor)
        ' A zero remainder means the offset serial is an exact multiple of the installation
        ' number.
        remainder = result Mod intNrofserial
        If remainder = 0 Then
        Else
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Strips every non-digit from strValor through RetiraFormatacao and appends Digito. Digito '7'
    ''' with '12.345-6' gives '1234567'. PadRight to length + 1 always adds exactly one character.
    ''' </summary>
    Function InsereDigito(ByVal Digito As Char, ByVal strValor As String) As String
        Dim qtdDigitos As Integer
        Dim ValorAux As String

        ValorAux = strValor
        ValorAux = RetiraFormatacao(ValorAux)
        qtdDigitos = ValorAux.Length

        ' The length was taken after stripping, so the padding counts digits only.
        ValorAux = ValorAux.PadRight(qtdDigitos + 1, Digito)
        Return ValorAux
    End Function

    ''' <summary>
    ''' Keeps only the characters that Integer.Parse accepts on their own, which are the ASCII
    ''' digits; '12.345-6' becomes '123456', and an empty input returns an empty string.
    ''' </summary>
    Function RetiraFormatacao(ByVal Valor As String) As String
        Dim aux As String = ""
        Dim auxNum As String
        Dim auxChar As Char
        Dim i As Integer
        Dim auxInt As Integer

        auxNum = Valor
        For i = 0 To auxNum.Length - 1
            auxChar = Convert.ToChar(auxNum.Substring(i, 1))
            Try
                ' Each rejected character costs one caught exception, which the empty Catch
                ' discards.
                auxInt = Integer.Parse(auxChar)
                aux = aux & auxChar
            Catch ex As Exception
            End Try
        Next

        Return aux
    End Function

    ''' <summary>
    ''' Turns Enter into Tab by sending {TAB} to the focused control, so key handlers that pass
    ''' their key code here move focus to the next field; any other key is ignored. intTecla is
    ''' ByRef but never changed.
    ''' </summary>
    Sub EnterKey(ByRef intTecla As Short)
        ' Keys.Enter is 13, compared with the Short key code.
        If intTecla = Keys.Enter Then
            'Digitando Enter, emula TAB pois desabilitamos
            SendKeys.Send("{TAB}")
        Else
            'Variavel intTecla sao usadas nos procedimentos de digitacao com enter
            'Nada mais faz - Retorna
        End If
    End Sub

    ''' <summary>
    ''' Runs the licence checks in the order they depend on each other. VerificarRFthorDll sets the
    ''' installation number, VerificarAuthorDll loads the serial and its copy of that number, the
    ''' two numbers must match, and the serial must pass the LC hex-minus-constant divisibility
    ''' test. Any failed step returns False.
    ''' </summary>
    Function ValidaKeyMEOLD() As Boolean
        Dim arquivoOk As Boolean = VerificarRFthorDll()
        If Not arquivoOk Then
            Return False
        Else
            arquivoOk = VerificarAuthorDll()
            If Not arquivoOk Then
                Return False
            Else
                ' Even after VerificarAuthorDll has rewritten the file, this re-check confirms
                ' both numbers agree before the serial arithmetic.
                If strNumeroInstalacaoAuthor = strNumeroInstalacaoRFthor Then
                Else
                    Return False
                End If

                Dim strFindString As String = strNumeroSerial
                Dim strFindString2 As String = strFindString.Substring(0, 2)
                If strFindString2 = "LC" Then
                Else
                    Return False
                End If

                Dim longRes, lngrfthor, lngauthor As Long
                Dim strRes, strrfthor, strauthor As String
                Dim nroLetras As Integer
                Dim intClique As Integer

                nroLetras = strFindString.Length
                strauthor = strFindString.Substring(2)
                strRes = "&H" + strauthor
                lngauthor = CLng(strRes)
                strrfthor = "&H73726D6E"
                lngrfthor = CLng(strrfthor)
                longRes = lngauthor - lngrfthor

                ' The installation number read from rfthor.dll is the divisor of the serial test.
                intClique = Integer.Parse(strNumeroInstalacaoRFthor)
                Dim restoClique As Long
                restoClique = longRes Mod intClique
                If restoClique = 0 Then
                Else
                    Return False
                End If

                Return True
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns a six-element Integer array {first day, month, year, last day, month, year} for the
    ''' book's movements. It reads every row of the table named by strLivroVersao whose entrada or
    ''' saida is above zero, ordered by Dia, and also sets idLivroSaldoInicial, dteInicialLivro,
    ''' dteFinalLivro and both balances. On a query error, or when there is no movement, all six
    ''' elements stay 0. Rows on day 5 of month 3 and day 20 of month 11 of year y give {5, 3, y,
    ''' 20, 11, y}.
    ''' </summary>
    Public Function GetDiaMovimentoInicialFinal() As Array

        ' arrDiaMov(5) declares six elements, indexes 0 to 5.
        Dim arrDiaMov(5) As Integer

        arrDiaMov.SetValue(0, 0)   'dia
        arrDiaMov.SetValue(0, 1)  'mes
        arrDiaMov.SetValue(0, 2)   'ano
        arrDiaMov.SetValue(0, 3)   'dia
        arrDiaMov.SetValue(0, 4)   'mes
        arrDiaMov.SetValue(0, 5)   'ano

        ' The old tables are dropped so Fill creates a fresh 'sumES' as table 0 instead of merging
        ' into earlier results.
        If dSetSumES.Tables.Count > 0 Then dSetSumES.Tables.Clear()

        'Desc: Valores padrao, para nao recuperar os valores caso dê erro na leitura
        dblSaldoInicial = 0
        ' Both balances are zeroed before the query, so an early return leaves zeros rather than
        ' the previous book's values.
        dblSaldoFinal = 0

        'Desc: Leio os dados do DB para conferencia / SumES
        Try
            myConexaoF.Open()

            Dim strSelect As String = String.Empty
            strSelect = "SELECT * FROM "
            strSelect += strLivroVersao
            ' Only movement rows count; a row whose entrada and saida are both 0 or less is left
            ' out.
            strSelect += " WHERE entrada>0 OR saida>0 ORDER BY Dia"
            Dim dCmnd As New FbCommand(strSelect, myConexaoF)

            objAdaptadorF.SelectCommand = dCmnd
            objAdaptadorF.Fill(dSetSumES, "sumES")

        Catch ex As Exception
            ' A Return inside Try still runs Finally, so the connection is closed before the zero
            ' array goes back.
            Return arrDiaMov
        Finally
            myConexaoF.Close()
        End Try

        ' Table 0 exists here because Fill succeeded, even with no matching rows.
        If dSetSumES.Tables(0).Rows.Count <= 0 Then
            Return arrDiaMov
        Else
            Dim rowCounter As Integer = dSetSumES.Tables(0).Rows.Count
            ' Column 0 of the earliest movement row is taken as its id.
            idLivroSaldoInicial = Convert.ToInt64(dSetSumES.Tables(0).Rows(0).Item(0))

            Try
                dblSaldoInicial = Convert.ToDouble(dSetSumES.Tables(0).Rows(0).Item(5))
                dblSaldoFinal = Convert.ToDouble(dSetSumES.Tables(0).Rows(rowCounter - 1).Item(5))
            Catch exx As Exception
                MsgBox("Banco de dados com problemas. Use o menu Refazer Livro para corrigir falhas ou Restaure um backup válido.", MsgBoxStyle.Information, "Banco de dados com problemas...")
            End Try

            ' Column 1 is the day; the first and last rows are the earliest and latest because of
            ' ORDER BY Dia.
            dteInicialLivro = Convert.ToDateTime(dSetSumES.Tables(0).Rows(0).Item(1))
            dteFinalLivro = Convert.ToDateTime(dSetSumES.Tables(0).Rows(rowCounter - 1).Item(1))

            Dim diaInicial, diaFinal, mesInicial, mesFinal, anoInicial, anoFinal As Integer
            diaInicial = dteInicialLivro.Day
            mesInicial = dteInicialLivro.Month
            anoInicial = dteInicialLivro.Year
            diaFinal = dteFinalLivro.Day
            mesFinal = dteFinalLivro.Month
            anoFinal = dteFinalLivro.Year

            arrDiaMov.SetValue(diaInicial, 0)   'dia
            arrDiaMov.SetValue(mesInicial, 1)  'mes
            arrDiaMov.SetValue(anoInicial, 2)   'ano
            arrDiaMov.SetValue(diaFinal, 3)   'dia
            arrDiaMov.SetValue(mesFinal, 4)   'mes
            arrDiaMov.SetValue(anoFinal, 5)   'ano

            Return arrDiaMov
        End If
    End Function

    ''' <summary>
    ''' Creates autor.dll with the hex-encoded default password when the file is missing and returns
    ''' that password. It returns an empty string when the file already exists, so an empty result
    ''' means no new file was made. The default is returned even if the write fails.
    ''' </summary>
    Function VerificarSenhaExiste() As String
        Dim dirPath As String = Application.StartupPath
        ' Windows accepts both '/' and '\' as separators, so this is the same autor.dll that the
        ' '\' paths open.
        Dim author As String = dirPath + "/autor.dll"
        Dim file As New FileInfo(author)

        If Not file.Exists Then
            Dim fsWrite As New FileStream(author, FileMode.Create, FileAccess.Write)
            Dim strwrite As New StreamWriter(fsWrite)
            Try
                Dim strWRD = "livrocaixamaster1"
                Dim i As Integer
                Dim strSen As String

                strSen = String.Empty
                ' The same per-character hex encoding as CodificarSenha.
                For i = 1 To Len(strWRD)
                    strSen = strSen & Hex(Asc(Mid(strWRD, i, 1)))
                Next i
                strwrite.WriteLine(strSen)
                ' Return inside Try still runs Finally, so the writer is flushed and closed first.
                Return "livrocaixamaster1"
            Catch ex As Exception
                Return "livrocaixamaster1"
            Finally
                strwrite.Close()
            End Try
        Else
            Return String.Empty
        End If
    End Function

    ''' <summary>
    ''' Reads the first line of autor.dll and hex-decodes it into the stored password. If the file
    ''' cannot be opened, strSenhaMaster is returned. If decoding fails, the file is deleted so that
    ''' a later creation starts fresh, and strSenhaMaster is returned as well.
    ''' </summary>
    Function LerSenha_OLD() As String
        Dim dirPath As String = Application.StartupPath
        Dim author As String = dirPath + "\autor.dll"
        Dim file As New FileInfo(author)

        Dim FlagError As Boolean
        Dim pass As String = String.Empty
        Dim fStreamRead As StreamReader
        Dim hexFile, hexString As String
        Try
            fStreamRead = New StreamReader(author, System.Text.Encoding.Default, False)
            Try
                pass = fStreamRead.ReadLine
                pass = Trim(pass)

                hexFile = pass
                hexString = String.Empty
                For k = 1 To Len(hexFile) Step 2
                    ' An odd or non-hex pair makes CInt throw, which sets FlagError.
                    hexString = hexString & Chr(CInt("&H" & Mid(hexFile, k, 2)))
                Next k
                pass = hexString
                Return pass
            Catch ex As Exception
                FlagError = True
            Finally
                fStreamRead.Close()
            End Try
        Catch exo As Exception
            ' A missing or locked file cannot be opened, so the default password is returned
            ' without touching the file.
            Return strSenhaMaster
        End Try

        'gerar author.dll novamente criando outro file
        If FlagError Then
            Try
                ' Errors while deleting are ignored; the default password is returned either way.
                My.Computer.FileSystem.DeleteFile(author)
            Catch ex As Exception
            End Try
        End If
        Return strSenhaMaster
    End Function

    ''' <summary>
    ''' Accepts passwords whose trimmed length is 6 to 17 characters, both limits included; '  abc12
    ''' ' trims to 5 characters and is rejected with a message. Spaces at either end are not
    ''' counted.
    ''' </summary>
    Public Function CriticarSenha(ByVal senha As String) As Boolean
        Dim strSenha As String = Trim(senha)
        Dim intCaract As Integer = strSenha.Length

        ' Or evaluates both sides, which is harmless here because both are plain comparisons.
        If intCaract > 17 Or intCaract < 6 Then
            MsgBox("A senha deve ter de 6 a 17 caracteres.", MsgBoxStyle.Information, "Senha inválida...")
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Hex-encodes each character's Asc code with no separators, so 'ab1' becomes '616231'. Hex
    ''' drops leading zeros, so only characters with codes of 16 or more give the two digits that
    ''' the pairwise decoders expect.
    ''' </summary>
    Public Function CodificarSenha(ByVal senha As String) As String
        Dim hexSenha As String = String.Empty
        Dim j, i As Integer

        j = senha.Length

        For i = 1 To j
            ' &= appends to the same string on each pass; an empty password gives an empty result.
            hexSenha &= Hex(Asc(Mid(senha, i, 1)))
        Next i

        Return hexSenha
    End Function

    ''' <summary>
    ''' Compares hexSenha, which must already be hex-encoded as by CodificarSenha, with the trimmed
    ''' first line of autor.dll. Equality returns True; a mismatch shows a message and returns
    ''' False; a missing or unreadable file returns False with no message. hexSenha is ByRef but
    ''' never changed.
    ''' </summary>
    Function ValidaSenha_OLD(ByRef hexSenha As String) As Boolean
        Dim dirPath As String = Application.StartupPath
        Dim author As String = dirPath + "\autor.dll"
        Dim file As New FileInfo(author)
        Dim pass As String = String.Empty

        Dim fStreamRead As StreamReader

        If Not file.Exists Then
            Return False
        Else
            Try
                fStreamRead = New StreamReader(author, System.Text.Encoding.Default, False)
                Try
                    pass = fStreamRead.ReadLine
                    pass = Trim(pass)

                    ' Option Compare Text makes this comparison ignore case, so lower-case hex
                    ' digits also match.
                    If pass = hexSenha Then
                        Return True
                    Else
                        MsgBox("Senha inválida.", MsgBoxStyle.Information, "Senha...")
                        Return False
                    End If
                Catch ex As Exception
                    Return False
                Finally
                    fStreamRead.Close()
                End Try
            Catch exo As Exception
                Return False
            End Try
        End If
    End Function

    ''' <summary>
    ''' Reloads every row of the table named by strSaldoVersao into dSetSaldo. It returns False
    ''' after a critical message when the query fails, and True otherwise.
    ''' </summary>
    Public Function PreencherDSetSaldo() As Boolean
        If dSetSaldo.Tables.Count > 0 Then dSetSaldo.Tables.Clear()

        Try
            myConexaoF.Open()

            Dim strSelect As String = String.Empty
            strSelect = "SELECT * FROM "
            strSelect += strSaldoVersao
            strSelect += " ORDER BY DiaSaldoAtual"
            Dim dCmnd As New FbCommand(strSelect, myConexaoF)

            objAdaptadorF.SelectCommand = dCmnd
            ' With the old tables dropped above, 'saldoLivro' becomes table 0 of dSetSaldo.
            objAdaptadorF.Fill(dSetSaldo, "saldoLivro")
        Catch ex As Exception
            MsgBox("Banco de dados com problemas. Negado acesso." + vbCrLf + ex.Message, MsgBoxStyle.Critical, "ERRO ao acessar banco de dados")
            Return False
        Finally
            myConexaoF.Close()
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Creates, in one transaction, the yearly EntradaSaida table together with its generator and
    ''' before-insert trigger, skipping whichever generator or trigger ExisteGenTrig_2 finds in the
    ''' cached lists. For ano = 2030 it issues CREATE TABLE EntradaSaida2030 with primary key
    ''' PK_IDES2030, CREATE GENERATOR GEN_EntradaSaida2030 and CREATE TRIGGER TRI_EntradaSaida2030.
    ''' It rolls back and returns False if any statement fails, including when the table already
    ''' exists.
    ''' </summary>
    Public Function CriarTableEntradaSaidaFB(ByVal ano As Integer) As Boolean
        Dim crtTable, crtGen, crtTrig As FbCommand
        Dim strYear As String = Convert.ToString(ano)

        'Desc: Passo 1: criar a table ES
        Dim strCrt1 As String
        Dim nomeTabela As String = "EntradaSaida" + strYear
        ' Needs dSetGenerator and dSetTrigger loaded by PreencherdSetGenerator_dSetTrigger. With
        ' nothing loaded both flags stay False, and creating a generator or trigger that already
        ' exists fails the whole transaction.
        ExisteGenTrig_2(nomeTabela)  'Desc: Flags passadas por parametros em nomeTabela armazenados nas flags Public existeGen/existeTrig
        strCrt1 = String.Empty
        strCrt1 = "CREATE TABLE " & nomeTabela & " " & _
                  "(IDES integer NOT NULL, " & _
                  " IDSALDO integer NOT NULL, " & _
                  " HISTORICOES varchar(50), " & _
                  " HISTORICOCOMPLEMENTAR varchar(255), " & _
                  " VALORES numeric(15,2), " & _
                  " ES char(1), IDPESSOA integer," & _
                  " IDHISTORICO integer," & _
                  " QUANTIDADE integer, " & _
                  " CONSTRAINT "
        strCrt1 &= " PK_IDES" & strYear
        strCrt1 &= " PRIMARY KEY (IDES));"
        crtTable = New FbCommand(strCrt1, myConexaoF)

        'Desc: Passo 2: criar o generator
        Dim strCrt2 As String
        strCrt2 = String.Empty
        strCrt2 = "CREATE GENERATOR GEN_"
        strCrt2 &= nomeTabela
        crtGen = New FbCommand(strCrt2, myConexaoF)

        'Desc: Passo 3: criar o trigger
        Dim strCrt3 As String
        strCrt3 = String.Empty
        strCrt3 = "CREATE TRIGGER TRI_"
        strCrt3 &= nomeTabela
        strCrt3 &= " FOR "
        strCrt3 &= nomeTabela
        strCrt3 &= " ACTIVE BEFORE INSERT POSITION 0 AS "
        strCrt3 &= " BEGIN "
        ' The trigger fills IdES from the generator only when the insert supplies NULL or 0, so
        ' explicit non-zero ids are kept.
        strCrt3 &= "  If ((New.IdES Is null) Or (New.IdES = 0)) Then "
        strCrt3 &= " begin "
        strCrt3 &= " New.IdES = gen_id( "
        strCrt3 &= " GEN_"
        strCrt3 &= nomeTabela
        strCrt3 &= ", 1 ); "
        strCrt3 &= " End End"
        crtTrig = New FbCommand(strCrt3, myConexaoF)

        myConexaoF.Open()
        ' All three commands share one transaction, so a failure after the table is created also
        ' removes the table.
        Dim myTrans As FbTransaction = myConexaoF.BeginTransaction
        crtTable.Transaction = myTrans
        crtGen.Transaction = myTrans
        crtTrig.Transaction = myTrans

        Try
            'Desc: Passo 4: Executo os CMND para criação da table/generator/trigger
            crtTable.ExecuteNonQuery()
            ' The table is always created; only the generator and trigger depend on the cached
            ' flags.
            If Not existeGen Then crtGen.ExecuteNonQuery()
            If Not existeTrig Then crtTrig.ExecuteNonQuery()
            ' Commit happens only after every chosen statement has succeeded.
            myTrans.Commit()
        Catch ex As Exception
            myTrans.Rollback()
            Return False
        Finally
            myConexaoF.Close()
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Same three-step transactional creation for the yearly SaldoAnterior table: a table with
    ''' IDSALDOANTERIOR, DIASALDOANTERIOR and SALDOANTERIOR, plus GEN_ and TRI_ objects named after
    ''' it. For ano = 2030 the names are SaldoAnterior2030 and PK_IDSALDOANTERIOR2030. It returns
    ''' False after a rollback on any failure.
    ''' </summary>
    Public Function CriarTableSaldoAnteriorFB(ByVal ano As Integer) As Boolean
        Dim crtTable, crtGen, crtTrig As FbCommand
        Dim strYear As String = Convert.ToString(ano)

        'Desc: Passo 1: criar a table SaldoAnterior
        Dim strCrt1 As String
        Dim nomeTabela As String = "SaldoAnterior" + strYear
        ' The generator and trigger flags come from the cached lists, as in
        ' CriarTableEntradaSaidaFB.
        ExisteGenTrig_2(nomeTabela)  'Desc: Flags passadas por parametros em nomeTabela armazenados nas flags Public existeGen/existeTrig
        strCrt1 = String.Empty
        strCrt1 = "CREATE TABLE " & nomeTabela & " " & _
                  "(IDSALDOANTERIOR integer NOT NULL, " & _
                  "DIASALDOANTERIOR date, " & _
                  "SALDOANTERIOR numeric(15,2), " & _
                  " CONSTRAINT "
        strCrt1 &= " PK_IDSALDOANTERIOR" & strYear
        strCrt1 &= " PRIMARY KEY (IDSALDOANTERIOR));"
        crtTable = New FbCommand(strCrt1, myConexaoF)

        'Desc: Passo 2: criar o generator
        Dim strCrt2 As String
        strCrt2 = String.Empty
        strCrt2 = "CREATE GENERATOR GEN_"
        strCrt2 &= nomeTabela
        crtGen = New FbCommand(strCrt2, myConexaoF)

        'Desc: Passo 3: criar o trigger
        Dim strCrt3 As String
        strCrt3 = String.Empty
        strCrt3 = "CREATE TRIGGER TRI_"
        strCrt3 &= nomeTabela
        strCrt3 &= " FOR "
        strCrt3 &= nomeTabela
        strCrt3 &= " ACTIVE BEFORE INSERT POSITION 0 AS "
        strCrt3 &= " BEGIN "
        ' IdSaldoAnterior is given a generator value only when it is NULL or 0.
        strCrt3 &= "  If ((New.IdSaldoAnterior Is null) Or (New.IdSaldoAnterior = 0)) Then "
        strCrt3 &= " begin "
        strCrt3 &= " New.IdSaldoAnterior = gen_id( "
        strCrt3 &= " GEN_"
        strCrt3 &= nomeTabela
        strCrt3 &= ", 1 ); "
        strCrt3 &= " End End"
        crtTrig = New FbCommand(strCrt3, myConexaoF)

        myConexaoF.Open()
        Dim myTrans As FbTransaction = myConexaoF.BeginTransaction
        crtTable.Transaction = myTrans
        crtGen.Transaction = myTrans
        crtTrig.Transaction = myTrans

        Try
            'Desc: Passo 4: Executo os CMND para criação da table/generator/trigger
            crtTable.ExecuteNonQuery()
            ' A generator or trigger that already exists is skipped, so a table dropped on its own
            ' can be recreated.
            If Not existeGen Then crtGen.ExecuteNonQuery()
            If Not existeTrig Then crtTrig.ExecuteNonQuery()
            myTrans.Commit()
        Catch ex As Exception
            myTrans.Rollback()
            Return False
        Finally
            myConexaoF.Close()
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Same transactional creation for the yearly Saldo table: IDSALDO, DIASALDOATUAL, SALDOATUAL
    ''' and a 25-character HISTORICO, with PK_IDSALDO plus the year as its key, and GEN_ and TRI_
    ''' objects named after it.
    ''' </summary>
    Public Function CriarTableSaldoFB(ByVal ano As Integer) As Boolean
        Dim crtTable, crtGen, crtTrig As FbCommand
        Dim strYear As String = Convert.ToString(ano)

        'Desc: Passo 1: criar a table Saldo
        Dim strCrt1 As String
        Dim nomeTabela As String = "Saldo" + strYear
        ' The flags are computed for 'Saldo' plus the year, for example Saldo2030.
        ExisteGenTrig_2(nomeTabela)  'Desc: Flags passadas por parametros em nomeTabela armazenados nas flags Public existeGen/existeTrig
        strCrt1 = String.Empty
        strCrt1 = "CREATE TABLE " & nomeTabela & " " & _
                  "(IDSALDO integer NOT NULL, " & _
                  "DIASALDOATUAL date, " & _
                  "SALDOATUAL numeric(15,2), " & _
                  "HISTORICO varchar(25), " & _
                  " CONSTRAINT "
        strCrt1 &= " PK_IDSALDO" & strYear
        strCrt1 &= " PRIMARY KEY (IDSALDO));"
        crtTable = New FbCommand(strCrt1, myConexaoF)

        'Desc: Passo 2: criar o generator
        Dim strCrt2 As String
        strCrt2 = String.Empty
        strCrt2 = "CREATE GENERATOR GEN_"
        strCrt2 &= nomeTabela
        crtGen = New FbCommand(strCrt2, myConexaoF)

        'Desc: Passo 3: criar o trigger
        Dim strCrt3 As String
        strCrt3 = String.Empty
        strCrt3 = "CREATE TRIGGER TRI_"
        strCrt3 &= nomeTabela
        strCrt3 &= " FOR "
        strCrt3 &= nomeTabela
        strCrt3 &= " ACTIVE BEFORE INSERT POSITION 0 AS "
        strCrt3 &= " BEGIN "
        ' IdSaldo gets the next generator value only when the insert leaves it NULL or 0.
        strCrt3 &= "  If ((New.IdSaldo Is null) Or (New.IdSaldo = 0)) Then "
        strCrt3 &= " begin "
        strCrt3 &= " New.IdSaldo = gen_id( "
        strCrt3 &= " GEN_"
        strCrt3 &= nomeTabela
        strCrt3 &= ", 1 ); "
        strCrt3 &= " End End"
        crtTrig = New FbCommand(strCrt3, myConexaoF)

        myConexaoF.Open()
        Dim myTrans As FbTransaction = myConexaoF.BeginTransaction
        crtTable.Transaction = myTrans
        crtGen.Transaction = myTrans
        crtTrig.Transaction = myTrans

        Try
            'Desc: Passo 4: Executo os CMND para criação da table/generator/trigger
            crtTable.ExecuteNonQuery()
            ' Skipping is decided per object, so any of the four combinations of existing
            ' generator and trigger is handled.
            If Not existeGen Then crtGen.ExecuteNonQuery()
            If Not existeTrig Then crtTrig.ExecuteNonQuery()
            myTrans.Commit()
        Catch ex As Exception
            myTrans.Rollback()
            Return False
        Finally
            myConexaoF.Close()
        End Try

        Return True
    End Function

    ''' <summary>
    ''' Sets existeGen and existeTrig by searching the cached generator and trigger names for 'GEN_'
    ''' or 'TRI_' followed by nomeTabela. It leaves both False and returns at once when neither
    ''' dataset has a table; otherwise it reads table 0 of both datasets.
    ''' </summary>
    Public Sub ExisteGenTrigOLD(ByVal nomeTabela As String)
        'Desc: Default
        existeGen = False
        existeTrig = False

        'Desc: Flags to check deleted files tickness, that must be obligatorily deleted all of the three simultaneously
        If dSetGenerator.Tables.Count > 0 Then
        Else
            If dSetTrigger.Tables.Count > 0 Then
            Else
                Exit Sub
            End If
        End If

        Dim strName As String
        Dim i, n As Integer
        If Not existeGen Then
            For i = 0 To dSetGenerator.Tables(0).Rows.Count - 1
                ' Trim is needed because Firebird system tables return names padded with spaces to
                ' their fixed CHAR width.
                strName = Trim(Convert.ToString(dSetGenerator.Tables(0).Rows(i).Item(0)))
                If strName = "GEN_" + nomeTabela Then
                    existeGen = True
                    Exit For
                End If
            Next i
        End If

        If Not existeTrig Then
            For n = 0 To dSetTrigger.Tables(0).Rows.Count - 1
                strName = Trim(Convert.ToString(dSetTrigger.Tables(0).Rows(n).Item(0)))
                If strName = "TRI_" + nomeTabela Then
                    existeTrig = True
                    Exit For
                End If
            Next n
        End If
    End Sub

    ''' <summary>
    ''' Same name search, except that each dataset is searched only when it holds a table, so either
    ''' list may be empty or missing. Under Option Compare Text the comparison ignores case, so a
    ''' name Firebird stored in upper case matches a mixed-case nomeTabela: 'EntradaSaida2030'
    ''' matches GEN_ENTRADASAIDA2030.
    ''' </summary>
    Public Sub ExisteGenTrig_2(ByVal nomeTabela As String)
        'Desc: Default
        existeGen = False
        existeTrig = False

        Dim strName As String
        Dim i, n As Integer

        'Desc: Flags to check deleted files tickness, that must be obligatorily deleted all of the three simultaneously
        If dSetGenerator.Tables.Count > 0 Then
            For i = 0 To dSetGenerator.Tables(0).Rows.Count - 1
                ' Column 0 of the generator query is RDB$GENERATOR_NAME, padded with spaces, hence
                ' the Trim.
                strName = Trim(Convert.ToString(dSetGenerator.Tables(0).Rows(i).Item(0)))
                If strName = "GEN_" + nomeTabela Then
                    existeGen = True
                    Exit For
                End If
            Next i
        End If

        If dSetTrigger.Tables.Count > 0 Then
            For n = 0 To dSetTrigger.Tables(0).Rows.Count - 1
                strName = Trim(Convert.ToString(dSetTrigger.Tables(0).Rows(n).Item(0)))
                ' Only the exact 'TRI_' + nomeTabela name counts, so a differently named trigger
                ' on the same table is not detected.
                If strName = "TRI_" + nomeTabela Then
                    existeTrig = True
                    ' Exit Sub has the same effect as Exit For here, since the trigger search is
                    ' the last step.
                    Exit Sub
                End If
            Next n
        End If

    End Sub

    ''' <summary>
    ''' Reloads the cached lists of user-defined generators and triggers, those with
    ''' RDB$SYSTEM_FLAG=0, that ExisteGenTrig_2 searches; it belongs before the CriarTable functions
    ''' so that existing objects are seen. Each query gets its own open and close of myConexaoF, and
    ''' a failure only shows a message, leaving that dataset without a table.
    ''' </summary>
    Public Sub PreencherdSetGenerator_dSetTrigger()
        'Desc: Refazer dataset generator e trigger
        If dSetGenerator.Tables.Count > 0 Then dSetGenerator.Tables.Clear()
        If dSetTrigger.Tables.Count > 0 Then dSetTrigger.Tables.Clear()
        Dim strSelect As String = String.Empty

        'Desc: Preenchendo dSetGenerator para as verificações
        strSelect = "SELECT RDB$GENERATOR_NAME FROM RDB$GENERATORS WHERE RDB$SYSTEM_FLAG=0"
        ' The generator query runs in its own Try, so a failure here does not stop the trigger
        ' query below.
        Try
            myConexaoF.Open()
            Dim dCmndGen As New FbCommand(strSelect, myConexaoF)
            objAdaptadorF.SelectCommand = dCmndGen
            objAdaptadorF.Fill(dSetGenerator, "generator")

            If dSetGenerator.Tables.Count > 0 Then
            End If
        Catch ex As Exception
            MsgBox("Banco de dados com problemas." + vbCrLf + ex.Message, MsgBoxStyle.Critical, "ERRO ao acessar banco de dados")
        Finally
            myConexaoF.Close()
        End Try

        'Desc: Preenchendo dSetTrigger para as verificações
        strSelect = "SELECT * FROM RDB$TRIGGERS WHERE RDB$SYSTEM_FLAG=0"
        ' SELECT * returns every trigger column; ExisteGenTrig_2 uses only item 0 as the name.
        Try
            myConexaoF.Open()
            Dim dCmndTrig As New FbCommand(strSelect, myConexaoF)
            objAdaptadorF.SelectCommand = dCmndTrig
            ' Fill creates the 'trigger' table as table 0 because the old tables were cleared
            ' above.
            objAdaptadorF.Fill(dSetTrigger, "trigger")

            If dSetTrigger.Tables.Count > 0 Then
            End If
        Catch ex As Exception
            MsgBox("Banco de dados com problemas." + vbCrLf + ex.Message, MsgBoxStyle.Critical, "ERRO ao acessar banco de dados")
        Finally
            myConexaoF.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Inserts one row into the named SaldoAnterior table from the module fields dteDiaAnterior and
    ''' decSaldoAnterior. The id column is left out, so the table's trigger assigns it. Errors show
    ''' a message naming the table and are not reported to the caller.
    ''' </summary>
    Public Sub InsertLinha_table_SaldoAnterior(ByVal tabela As String)
        Dim strCmndInsert As String = "INSERT INTO "
        strCmndInsert &= tabela
        strCmndInsert &= " (DiaSaldoAnterior, SaldoAnterior ) VALUES (@Dia, @Saldo)"
        Dim cmndInsert As New FbCommand(strCmndInsert, myConexaoF)
        cmndInsert.Parameters.Add("@Dia", FbDbType.Date).Value = dteDiaAnterior
        Dim saldoAnteriorsgl As Double = decSaldoAnterior
        ' An exact 1 is written as 1; a Decimal that is not exactly 1 but converts to the Double 1
        ' is written as NULL; every other value is written unchanged.
        If decSaldoAnterior = 1 Then
            cmndInsert.Parameters.Add("@Saldo", FbDbType.Numeric).Value = 1D
        ElseIf saldoAnteriorsgl = 1 Then
            cmndInsert.Parameters.Add("@Saldo", FbDbType.Numeric).Value = DBNull.Value
        Else
            cmndInsert.Parameters.Add("@Saldo", FbDbType.Numeric).Value = decSaldoAnterior
        End If

        Try
            myConexaoF.Open()
            Dim rowsAffected As Integer = 0
            rowsAffected = cmndInsert.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Saldo anterior não gravado em " + tabela + "." + vbCrLf + "O sistema retornou: " + ex.Message, MsgBoxStyle.Critical, "ERRO...")
        Finally
            myConexaoF.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the password stored hex-encoded on the first line of autor.dll, decoded and trimmed,
    ''' or an empty string when the file is missing, unreadable or holds invalid hex.
    ''' ValidarSenha_em_AutorDLL treats an empty result as no password set.
    ''' </summary>
    Function LerSenha_DLL() As String
        Dim senhaLida As String = String.Empty
        Dim dirPath As String = String.Empty
        dirPath = Application.StartupPath
        Dim author As String = dirPath + "/autor.dll"
        Dim file As New FileInfo(author)
        Dim pass As String = String.Empty
        Dim fStreamRead As StreamReader
        Dim hexFile, hexString As String

        Try
            fStreamRead = New StreamReader(author, System.Text.Encoding.Default, False)
            Try
                pass = fStreamRead.ReadLine
                pass = Trim(pass)

                hexFile = pass
                hexString = String.Empty
                For k = 1 To Len(hexFile) Step 2
                    ' Each pair of hex digits becomes one character; a bad pair throws, and the
                    ' Catch returns the still-empty senhaLida.
                    hexString = hexString & Chr(CInt("&H" & Mid(hexFile, k, 2)))
                Next k
                ' Trimming after decoding removes spaces that were stored as part of the encoded
                ' text.
                senhaLida = Trim(hexString)
                Return senhaLida
            Catch ex As Exception
                Return senhaLida
            Finally
                fStreamRead.Close()
            End Try
        Catch exo As Exception
            Return senhaLida
        End Try
    End Function

    ''' <summary>
    ''' Reads and hex-decodes the first line of autor.dll. On an open failure it returns
    ''' strSenhaMaster; on a decode failure it deletes the file and then returns strSenhaMaster.
    ''' </summary>
    Public Function LerSenha2_ate7mai21() As String
        Dim dirPath As String = Application.StartupPath
        Dim author As String = dirPath + "\autor.dll"
        Dim file As New FileInfo(author)

        Dim FlagError As Boolean
        Dim pass As String = String.Empty
        Dim fStreamRead As StreamReader
        Dim hexFile, hexString As String
        Try
            fStreamRead = New StreamReader(author, System.Text.Encoding.Default, False)
            Try
                pass = fStreamRead.ReadLine
                pass = Trim(pass)

                hexFile = pass
                hexString = String.Empty
                For k = 1 To Len(hexFile) Step 2
                    hexString = hexString & Chr(CInt("&H" & Mid(hexFile, k, 2)))
                Next k
                pass = hexString
                Return pass
            Catch ex As Exception
                FlagError = True
            Finally
                fStreamRead.Close()
            End Try
        Catch exo As Exception
            Return strSenhaMaster
        End Try

        'gerar author.dll novamente criando outro file
        If FlagError Then
            Try
                My.Computer.FileSystem.DeleteFile(author)
            Catch ex As Exception
            End Try
        End If
        Return strSenhaMaster
    End Function

    ''' <summary>
    ''' Compares the already hex-encoded hexSenha with the trimmed first line of autor.dll. A match
    ''' returns True, a mismatch shows a message and returns False, and a missing or unreadable file
    ''' returns False silently. Option Compare Text makes the match ignore case.
    ''' </summary>
    Function ValidaSenha2(ByRef hexSenha As String) As Boolean
        Dim dirPath As String = Application.StartupPath
        Dim author As String = dirPath + "/autor.dll"
        Dim file As New FileInfo(author)
        Dim pass As String = String.Empty

        Dim fStreamRead As StreamReader

        If Not file.Exists Then
            Return False
        Else
            Try
                fStreamRead = New StreamReader(author, System.Text.Encoding.Default, False)
                Try
                    pass = fStreamRead.ReadLine
                    pass = Trim(pass)

                    ' Both sides are hex text, so the caller must encode the typed password the
                    ' same way, for example with CodificarSenha.
                    If pass = hexSenha Then
                        Return True
                    Else
                        MsgBox("Senha inválida.", MsgBoxStyle.Information, "Senha...")
                        Return False
                    End If
                Catch ex As Exception
                    Return False
                Finally
                    fStreamRead.Close()
                End Try
            Catch exo As Exception
                Return False
            End Try
        End If
    End Function

    ''' <summary>
    ''' Returns strSenhaMaster when autor.dll is missing. When the file exists the function ends
    ''' without a Return, so the result is Nothing.
    ''' </summary>
    Public Function LerCriarSenha2_ate7mai21() As String
        Dim dirPath As String = Application.StartupPath
        Dim author As String = dirPath + "\autor.dll"
        Dim file As New FileInfo(author)

        'Desc: Tentar apenas pela segunda vez - Arquivo author.dll ha de existir - se nao retornar senha default
        Dim pass As String = String.Empty
        ' Exists is read from the FileInfo created just above.
        If Not file.Exists Then
            Return strSenhaMaster
        End If

    End Function

    ''' <summary>
    ''' Hex-encodes strSenha the same way as CodificarSenha and overwrites autor.dll with it as a
    ''' single line. FileMode.Create truncates any earlier content. It returns True once WriteLine
    ''' succeeds, and the writer is closed, which flushes the line, in Finally.
    ''' </summary>
    Public Function CriarArquivoSenha_DLL(ByVal strSenha As String) As Boolean
        Dim dirPath As String = String.Empty
        Dim author As String
        Dim file As FileInfo
        Dim strHexFile As String
        Dim i As Integer

        strHexFile = String.Empty
        For i = 1 To Len(strSenha)
            strHexFile &= Hex(Asc(Mid(strSenha, i, 1)))
        Next i

        dirPath = Application.StartupPath
        author = dirPath + "/autor.dll"
        file = New FileInfo(author)
        ' The FileStream is created before the Try; if the file cannot be opened for writing, the
        ' exception goes to the caller.
        Dim fsWrite As New FileStream(author, FileMode.Create, FileAccess.Write)
        Dim strwrite As New StreamWriter(fsWrite)

        Try
            strwrite.WriteLine(strHexFile)
            Return True
        Catch ex As Exception
            Return False
        Finally
            strwrite.Close()
        End Try

    End Function

    ''' <summary>
    ''' Same hex encoding and overwrite of autor.dll, using a '\' separator that names the same file
    ''' on Windows.
    ''' </summary>
    Public Function CriarArquivoSenha2_ate7mai21(ByVal strSenha As String) As Boolean
        Dim dirPath As String = String.Empty
        Dim author As String
        Dim file As FileInfo
        Dim strHexFile As String
        Dim i As Integer

        strHexFile = String.Empty
        For i = 1 To Len(strSenha)
            strHexFile &= Hex(Asc(Mid(strSenha, i, 1)))
        Next i

        dirPath = Application.StartupPath
        author = dirPath + "\autor.dll"
        file = New FileInfo(author)
        Dim fsWrite As New FileStream(author, FileMode.Create, FileAccess.Write)
        Dim strwrite As New StreamWriter(fsWrite)

        Try
            strwrite.WriteLine(strHexFile)
            Return True
        Catch ex As Exception
            Return False
        Finally
            strwrite.Close()
        End Try

    End Function

    ''' <summary>
    ''' Reads nrfthor.dll from the program folder. Line one is discarded, strNumeroInstalacaoRFthor
    ''' is always set to the fixed number, and line two is the click count in arrCifra encoding. A
    ''' missing file, a second line shorter than six characters, a missing second line, or any
    ''' decoding exception sets the count to '1' and returns False; otherwise the decoded count is
    ''' stored and True is returned.
    ''' </summary>
    Function VerificarNRFthorDll() As Boolean
        Dim file As FileInfo

        'Desc: Se o arquivo nao existe, atualzar os valores e sair...
        Dim name As String = Application.StartupPath + "/nrfthor.dll"
        file = New FileInfo(name)
        If Not file.Exists Then
            ' A missing file gets the same fixed number and a count of one as every other failure
            ' path.
            strNumeroInstalacaoRFthor = "141154"
            strCliquesPermitidos = "1"
            Return False
        End If

        'Desc: Arquivo RFthor exist - Read Data and Clicks
        If file.Exists Then
            Dim streader As StreamReader = _
            New StreamReader(name, System.Text.Encoding.Default, False)

            'Desc: Le o numero de serial
            Try
                strNumeroInstalacaoRFthor = streader.ReadLine
                strCliquesPermitidos = streader.ReadLine

                'Desc: Valores padrões na leitura da data e clique para dar acesso total
                strNumeroInstalacaoRFthor = "141154"
                ' Six characters is the minimum for one encoded digit: two random padding
                ' characters, two code characters and two more padding characters. A missing
                ' second line makes .Length throw, and the Catch applies the same defaults.
                If strCliquesPermitidos.Length < 6 Then
                    strNumeroInstalacaoRFthor = "141154"
                    strCliquesPermitidos = "1"
                    Return False
                End If

                ' Characters not found in arrCifra are skipped by the decoder, so the result may
                ' be shorter than the digits originally written.
                strCliquesPermitidos = DescriptografarNumero(strCliquesPermitidos)

                Return True

            Catch ex As Exception
                'Desc: Valores padrões na leitura da data e clique para dar acesso total
                strNumeroInstalacaoRFthor = "141154"
                strCliquesPermitidos = "1"
                Return False
            Finally
                streader.Close()
            End Try
        End If
    End Function

    ''' <summary>
    ''' Variant kept in the roaming application-data folder. It decodes both lines with
    ''' DescriptografarNumero and, on a missing file or any read or decode exception, writes a fresh
    ''' time-derived installation number and a click count of '1', both arrCifra-encoded.
    ''' </summary>
    Function VerificarNRFthorDll_OK_roaming_ate6mai21() As Boolean
        Dim file As FileInfo
        Dim DataLeitura As Boolean = False

        Dim rfthorFileName As String = Path.GetFullPath(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData))
        rfthorFileName += "\nrfthor.dll"
        file = New FileInfo(rfthorFileName)

        If file.Exists Then
            Dim streader As StreamReader
            Try
                streader = New StreamReader(rfthorFileName, System.Text.Encoding.Default, False)
                Try
                    strNumeroInstalacaoRFthor = streader.ReadLine
                    strCliquesPermitidos = streader.ReadLine

                    ' Both values are stored with arrCifra encoding; each one is decoded in place.
                    strNumeroInstalacaoRFthor = DescriptografarNumero(strNumeroInstalacaoRFthor)
                    strCliquesPermitidos = DescriptografarNumero(strCliquesPermitidos)

                    ' The length check has no effect: a number of another length is kept and does
                    ' not trigger recreation.
                    If (strNumeroInstalacaoRFthor.Length = 6) Then
                        Dim numInstalacao_Temp As Integer = Integer.Parse(strNumeroInstalacaoRFthor)
                    Else
                    End If

                Catch exn As Exception
                    DataLeitura = True  'Desc: Arquivo corrompido: força exclusao e recriação
                Finally
                    streader.Close()
                End Try

            Catch exo As Exception
                DataLeitura = True  'Desc: Arquivo corrompido: força exclusao e recriação
            End Try
        End If

        'Desc: Ocorre apenas na primeira vez, recriando
        If Not file.Exists Or DataLeitura Then
            ' The file is rebuilt only on a missing file or an exception, not on a number of the
            ' wrong length.
            Dim fsWrite As New FileStream(rfthorFileName, FileMode.Create, FileAccess.Write)
            Dim strwrite As New StreamWriter(fsWrite)

            Dim momentoInstall As String = Now.ToString

            ' Same time-derived six-digit installation number as the other install files.
            Dim minutes, hours As Integer
            hours = Now.Day + Now.Hour
            minutes = Now.Month + Now.Minute
            Dim seconds As Integer
            seconds = Now.Year + Now.Second
            Dim secondStr As String = Convert.ToString(seconds)
            secondStr = secondStr.Substring(2, 2)
            strNumeroInstalacaoRFthor = secondStr  'ano
            strNumeroInstalacaoRFthor += Format(minutes, "0#")  'mes
            strNumeroInstalacaoRFthor += Format(hours, "0#")  'dia

            'Desc: Números criptografados simetricamente com a tabela Public arrCifra
            'Para cada numero, eu troco por uma letra. 
            Dim ni As String = String.Empty
            ' Each digit becomes its arrCifra entry and two random entries wrap the result, so a
            ' six-digit number makes a 16-character line.
            ni = CriptografarNumero(strNumeroInstalacaoRFthor)
            ' A new file always starts with one allowed click.
            strCliquesPermitidos = "1"
            Dim cl As String = String.Empty
            cl = CriptografarNumero(strCliquesPermitidos)

            Try
                strwrite.WriteLine(ni)
                strwrite.WriteLine(cl)
                strwrite.Close()
            Catch ex As Exception
                strNumeroInstalacaoRFthor = strNumInstalacaoStandard

                'Desc: Ajusto quantidade de cliques para evitar retorno indevido  para ativacao
                strCliquesPermitidos = Convert.ToString(cliquesPermitidos + 1)

                MsgBox("Erro ao configurar o programa(Instalação-Clique)." + vbCrLf + "O sistema retornou: " + ex.Message, MsgBoxStyle.Information, "Erro...")
                Return False
            Finally
                strwrite.Close()
            End Try
        End If

        Return True

    End Function

    ''' <summary>
    ''' Reverses CriptografarNumero. It drops the first and last two characters, looks up each
    ''' remaining two-character group in arrCifra, turns the index j into the hex pair '3j', and
    ''' decodes that pair to a digit. arrCifra(4) followed by arrCifra(2) between the padding gives
    ''' '3432', then '42'. Groups not in the table are skipped silently, and input shorter than four
    ''' characters makes Substring throw.
    ''' </summary>
    Public Function DescriptografarNumero(ByVal strCifra As String) As String
        'Desc: Converte para string decimal
        strCifra = strCifra.Substring(2, strCifra.Length - 4)
        ' strCifra has already lost its padding here; Substring(2, Length - 4) keeps the middle
        ' characters.
        Dim strNumero As String = String.Empty
        Dim j, i As Integer
        Dim strDeHex As String
        Dim strNumberDeConverter As String

        'CONVERTER PARA NUMERO
        Dim cifra As String = strCifra
        ' The remainder is walked in steps of two; an odd leftover character makes Substring(i, 2)
        ' throw.
        For i = 0 To cifra.Length - 1 Step 2
            strDeHex = cifra.Substring(i, 2)

            For j = 0 To 9
                ' Option Compare Text makes this match ignore case, so entries that differ only in
                ' letter case would collide.
                If arrCifra(j) = strDeHex Then
                    ' '3' followed by the index is the ASCII hex code of that digit, for example
                    ' '37' for 7.
                    strNumero = strNumero & "3" & j
                    Exit For
                End If
            Next j

        Next i

        'CONVERTER PARA STRING
        strNumberDeConverter = strNumero
        Dim strConvert As String = String.Empty
        ' The second pass turns each hex pair back into its character, giving the decimal digits
        ' as text.
        For i = 1 To Len(strNumberDeConverter) Step 2
            strDeHex = "&H" + Mid(strNumberDeConverter, i, 2)
            strConvert = strConvert & Chr(CInt(strDeHex))
        Next i

        Return strConvert
    End Function

    ''' <summary>
    ''' Encodes a digit string with the arrCifra table. For each character it takes the hex code,
    ''' uses the second hex digit as an index, and appends the entry found there; then it adds one
    ''' random entry at each end. '42' has hex '3432', so indexes 4 and 2, giving r1 &amp;
    ''' arrCifra(4) &amp; arrCifra(2) &amp; r2. Only digits are meaningful: a letter can give an A–F
    ''' second digit, which Convert.ToInt32 rejects.
    ''' </summary>
    Public Function CriptografarNumero(ByVal strNumInstalacao As String) As String
        Dim strCifra As String = String.Empty
        Dim k, i, j As Integer

        'CONVERTE PARA HEXA-STRING P INT P CIFRAR
        Dim strDeHex As String
        Dim strNonHex As String
        Dim strHex As String = String.Empty

        For k = 1 To Len(strNumInstalacao)
            ' Digits '0' to '9' have hex codes 30 to 39, so each pair's second digit is the digit
            ' itself.
            strDeHex = Hex(Asc(Mid(strNumInstalacao, k, 1)))
            strHex = strHex & strDeHex
        Next k

        strCifra = String.Empty
        ' Walks the hex string in pairs, one pair for each input character.
        For i = 0 To strHex.Length - 1 Step 2
            ' Substring(i + 1, 1) takes the low hex digit of the pair, for example '4' from '34'.
            strNonHex = strHex.Substring(i + 1, 1)
            j = Convert.ToInt32(strNonHex)
            strCifra &= arrCifra(j)
        Next i

        'Desc: Randomizador para completar com letras (2 primeiras e 2 finais)
        Static rndNumber As New Random
        Dim rndNro As Integer
        rndNro = 0
        ' Next(0, 10) returns 0 to 9, always a valid arrCifra index; the Random is Static, so one
        ' instance is reused across calls.
        rndNro = rndNumber.Next(0, 10)
        ' The random entries at the front and back carry no data; DescriptografarNumero strips
        ' them by position.
        strCifra = arrCifra(rndNro) + strCifra

        rndNro = rndNumber.Next(0, 10)
        strCifra += arrCifra(rndNro)

        Return strCifra
    End Function

    ''' <summary>
    ''' Reloads every person into table 'pessoa' of dSetPessoa, ordered by upper-cased name, and
    ''' shows a message on failure. The connection string is reset from strConexaoF first, which
    ''' works only while the connection is closed.
    ''' </summary>
    Public Sub Preencher_dSetPessoa()
        If dSetPessoa.Tables.Count > 0 Then dSetPessoa.Tables.Clear()

        Dim strSelect As String = String.Empty
        strSelect = "SELECT * FROM Pessoa ORDER BY UPPER(NomePessoa)"

        Try
            ' Setting ConnectionString on an open connection throws, so this must not run while
            ' another helper holds myConexaoF open.
            myConexaoF.ConnectionString = strConexaoF
            myConexaoF.Open()
            Dim dCmnd As New FbCommand(strSelect, myConexaoF)
            objAdaptadorF.SelectCommand = dCmnd
            objAdaptadorF.Fill(dSetPessoa, "pessoa")

        Catch ex As Exception
            MsgBox("Banco de dados apresentando erro parcial: table nLivro-pessoa." + vbCrLf + ex.Message, MsgBoxStyle.Critical, "ERRO ao acessar banco de dados")
        Finally
            myConexaoF.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Loads all Pessoa rows and scans column 3 for an exact match with cpfApesquisar. On a match
    ''' it shows the registered name from column 1 and returns the id from column 0. It returns -1
    ''' when nothing matches, the table is empty or the query fails, so -1 means not registered. The
    ''' match compares text as stored, so '12.345' and '12345' count as different.
    ''' </summary>
    Public Function VerificarSeExisteCpf(ByVal cpfApesquisar As String) As Integer
        Dim subARow As Integer
        Dim dSetCpf As New DataSet

        ' A new local DataSet is used, so the cached dSetPessoa is left untouched.
        myConexaoF.ConnectionString = strConexaoF

        Dim strSelect As String = String.Empty
        strSelect = "SELECT * FROM Pessoa ORDER BY CpfCnpj"

        Try
            myConexaoF.Open()
            Dim dCmnd As New FbCommand(strSelect, myConexaoF)
            objAdaptadorF.SelectCommand = dCmnd
            objAdaptadorF.Fill(dSetCpf, "cpfPessoa")
        Catch ex As Exception
            MsgBox("Sem acesso ao banco de dados. O sistema retornou: " + vbCrLf + ex.Message, MsgBoxStyle.Critical, "ERRO...")
            Return -1
        Finally
            myConexaoF.Close()
        End Try

        If dSetCpf.Tables.Count <= 0 Then
            Return -1
        Else
            If dSetCpf.Tables(0).Rows.Count <= 0 Then
                Return -1
            End If

            For subARow = 0 To dSetCpf.Tables(0).Rows.Count - 1

                ' Option Compare Text makes this comparison ignore case, which matters only for
                ' letters in the document field.
                If cpfApesquisar = Convert.ToString(dSetCpf.Tables(0).Rows(subARow).Item(3)) Then
                    Dim intId As Integer
                    Dim nomeString As String
                    intId = Convert.ToInt32(dSetCpf.Tables(0).Rows(subARow).Item(0))
                    nomeString = Convert.ToString(dSetCpf.Tables(0).Rows(subARow).Item(1))
                    MsgBox("O CPF/CNPJ já está cadastrado, sob o nome: " + vbCrLf + nomeString, MsgBoxStyle.Information, "CPF/CNPJ...")
                    ' The first matching row wins; a duplicate later in the list is not reported.
                    Return intId
                End If
            Next subARow
            ' Reached after a full scan with no match.
            Return -1
        End If
    End Function

    ''' <summary>
    ''' Loads server, window and printer settings from livrorfConfig.xml in the program folder into
    ''' dSetConfig and the module fields, reading nine values by column position 0 to 8 of the first
    ''' row. If the file is missing or any step throws, the file is rewritten with factory values.
    ''' Only the file is reset: fields assigned before the exception keep their new values and the
    ''' rest keep what they had.
    ''' </summary>
    Public Sub Ler_livroRFConfigXML()
        Dim CriarConfigFile As Boolean
        Dim dirPath As String = String.Empty
        Dim livroRFFile As String
        Dim strConfigXML As String = "livrorfConfig.xml"

        dirPath = Application.StartupPath
        livroRFFile = dirPath + "\" + strConfigXML
        Dim fileLivroRF As New FileInfo(livroRFFile)

        ' Old tables are removed so ReadXml builds table 0 from this file alone.
        If dSetConfig.Tables.Count > 0 Then
            dSetConfig.Tables.Clear()
        End If

        ''Desc: Tratamento de exceção para erro na leitura do arquivo XML
        If Not fileLivroRF.Exists Then
            ' A missing file takes the same creation path as an unreadable one.
            CriarConfigFile = True
        Else
            Try
                Dim xmlSettings As New XmlReaderSettings
                ' DTD processing is prohibited and no resolver is set, so ReadXml works only on
                ' the file's own content.
                xmlSettings.DtdProcessing = DtdProcessing.Prohibit
                xmlSettings.XmlResolver = Nothing
                Using xmlLeitor As XmlReader = XmlReader.Create(livroRFFile, xmlSettings)
                    dSetConfig.ReadXml(xmlLeitor)
                End Using

                ' Columns are read by position, so the XML element order must match the order
                ' written by the creation code below.
                strEnderecoServer = dSetConfig.Tables(0).Rows(0).Item(0).ToString
                strMinMax = dSetConfig.Tables(0).Rows(0).Item(1).ToString
                ' Integer.TryParse sets the target to 0 when the text is not a number, so a bad
                ' xOrigem becomes 0 instead of keeping its default.
                Integer.TryParse(dSetConfig.Tables(0).Rows(0).Item(2).ToString, xOrigem)
                Integer.TryParse(dSetConfig.Tables(0).Rows(0).Item(3).ToString, yOrigem)
                Integer.TryParse(dSetConfig.Tables(0).Rows(0).Item(4).ToString, wSize)
                Integer.TryParse(dSetConfig.Tables(0).Rows(0).Item(5).ToString, hSize)
                prnPrinter = dSetConfig.Tables(0).Rows(0).Item(6).ToString
                Integer.TryParse(dSetConfig.Tables(0).Rows(0).Item(7).ToString, prnFonte)
                Integer.TryParse(dSetConfig.Tables(0).Rows(0).Item(8).ToString, prnLarguraPapel)
            Catch ex As Exception
                ' A file with no table, no row or fewer than nine columns throws on the indexes
                ' above and lands here.
                CriarConfigFile = True
            End Try
        End If

        ''Desc: Se CriarConfigFile é true, então cria o arquivoXML com valores de fabrica
        If CriarConfigFile Then
            ' Tables partly loaded by ReadXml are discarded before the default table is built.
            If dSetConfig.Tables.Count > 0 Then
                dSetConfig.Tables.Clear()
            End If

            ' The unnamed DataTable gets a default name, which becomes the element name that
            ' ReadXml meets on the next load.
            Dim livroRF As New DataTable
            dSetConfig.Tables.Add(livroRF)
            Dim column1 As DataColumn = livroRF.Columns.Add("ServerAddress", Type.GetType("System.String"))
            Dim column2 As DataColumn = livroRF.Columns.Add("MinMax", Type.GetType("System.String"))
            Dim column3 As DataColumn = livroRF.Columns.Add("xOrigem", Type.GetType("System.Int32"))
            Dim column4 As DataColumn = livroRF.Columns.Add("yOrigem", Type.GetType("System.Int32"))
            Dim column5 As DataColumn = livroRF.Columns.Add("wSize", Type.GetType("System.Int32"))
            Dim column6 As DataColumn = livroRF.Columns.Add("hSize", Type.GetType("System.Int32"))
            Dim column7 As DataColumn = livroRF.Columns.Add("prnPrinter", Type.GetType("System.String"))
            Dim column8 As DataColumn = livroRF.Columns.Add("prnFonte", Type.GetType("System.Int32"))
            Dim column9 As DataColumn = livroRF.Columns.Add("prnLarguraPapel", Type.GetType("System.Int32"))

            Dim row1 As DataRow = livroRF.NewRow
            ' The row is added first and then filled through dSetConfig, since the new table is
            ' table 0.
            livroRF.Rows.Add(row1)
            ' strEnderecoServer keeps its current value; every other column gets its factory
            ' default.
            dSetConfig.Tables(0).Rows(0).Item(0) = strEnderecoServer
            dSetConfig.Tables(0).Rows(0).Item(1) = "Normal"
            dSetConfig.Tables(0).Rows(0).Item(2) = xOrigemOriginal
            dSetConfig.Tables(0).Rows(0).Item(3) = yOrigemOriginal
            dSetConfig.Tables(0).Rows(0).Item(4) = wSizeOriginal
            dSetConfig.Tables(0).Rows(0).Item(5) = hSizeOriginal
            dSetConfig.Tables(0).Rows(0).Item(6) = "Fiscal"
            dSetConfig.Tables(0).Rows(0).Item(7) = 6
            dSetConfig.Tables(0).Rows(0).Item(8) = 80

            ' WriteXml writes the data without a schema, and the loader above reads it back by
            ' column position.
            dSetConfig.WriteXml(livroRFFile)
        End If
    End Sub

    ''' <summary>
    ''' Validates the serial in serialKey.txt. It is decrypted with DescriptografarString and split
    ''' at '*' into a name, an expiry text and a three-character code made of two program digits and
    ''' a C/S flag. 'Nome*&lt;date&gt;*03S' gives strNomeEmpresa 'Nome', program index 3 and server
    ''' flag 'S'. serialValido is set and True returned only when the date parses, the flag suits
    ''' versaoClient, and the arrPrograma entry is 'Teste' or the entry at index 3. diaExpira is
    ''' only parsed and stored here, not compared with today.
    ''' </summary>
    Public Function ValidarSerial_LivroRFAnual() As Boolean
        ' strNumeroSerial and strNomeEmpresa start as the placeholder, so every early failure
        ' leaves that text.
        strNumeroSerial = strNomeEmpresaStandard
        strNomeEmpresa = strNomeEmpresaStandard
        strPrograma = "Teste"
        Dim serialDescript As String = String.Empty
        serialDescript = LerSerialKey()
        If serialDescript = String.Empty Then
            serialValido = False
            Return False
        End If

        'Desc: Depois de *desprotegido*, armazena o serial no numeroSerial
        strNumeroSerial = serialDescript
        ' strNumeroSerial now holds the encrypted text; the decrypted text goes only into
        ' serialDescript.
        serialDescript = DescriptografarString(serialDescript)
        If serialDescript = String.Empty Then
            serialValido = False
            Return False
        End If

        'Desc: processa string desprotegido-percorrendo os caracteres e quebrando em nome, data de expiracao e programa-server-client
        Dim strEntrada As String = serialDescript
        Dim chars As Char() = strEntrada.ToCharArray()
        Dim strNome, strData, strPass As String
        strNome = String.Empty
        strData = String.Empty
        strPass = String.Empty
        Dim resultadoParse As Boolean
        Dim sessionState As Integer = 0
        For Each aChar As Char In chars
            ' Each '*' moves to the next section; characters after a third '*' match no Case and
            ' are dropped.
            If aChar = "*" Then
                sessionState += 1
            Else
                Select Case sessionState
                    Case 0  'session 0 - nome
                        strNome += aChar
                    Case 1  'session 1 - Data de expiracao
                        strData += aChar
                    Case 2  'session 2 - program-server-client
                        strPass += aChar
                End Select
            End If
        Next aChar

        'Desc: Carrego todas as informacoes
        strNomeEmpresa = strNome
        ' TryParse uses the current culture's date format; a failed parse leaves diaExpira at
        ' Date.MinValue and rejects the serial.
        resultadoParse = DateTime.TryParse(strData, diaExpira)
        If Not resultadoParse Then
            serialValido = False
            Return False
        End If

        ' Exactly three characters: two program digits and one server/client flag.
        If strPass.Length <> 3 Then
            serialValido = False
            Return False
        Else
            ' The flag is stored before it is checked, so a rejected serial still leaves it in
            ' strServidorCliente.
            strServidorCliente = strPass.Substring(2, 1)
            If versaoClient Then
                If strServidorCliente <> "C" Then
                    serialValido = False
                    Return False
                End If
            Else  'versao server aceita clients tambem
                ' Option Compare Text makes this test ignore case, so 'c' and 's' also pass.
                If strServidorCliente <> "C" And strServidorCliente <> "S" Then
                    serialValido = False
                    Return False
                End If
            End If
        End If

        'Desc: Testo se o programa entrou no serial 
        Dim stringValue As String
        stringValue = strPass.Substring(0, 2)

        Try
            Dim intProgram As Integer = 0
            ' TryParse leaves intProgram at 0 for non-numeric digits, which selects
            ' arrPrograma(0), 'Teste'; a negative index or one of 10 or more throws and is caught
            ' below.
            Integer.TryParse(stringValue, intProgram)
            strPrograma = arrPrograma(intProgram).ToString
            ' Only two arrPrograma entries are accepted: 'Teste' and the one at index 3.
            If strPrograma = "Teste" Or strPrograma = "GarvaTix" Then
                serialValido = True
                Return True
            End If

            serialValido = False
            Return False
        Catch ex As Exception
            serialValido = False
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same parsing and checks as ValidarSerial_LivroRFAnual, with one more rule for an accepted
    ''' program: a diaExpira earlier than today makes the serial invalid. The expiry day itself
    ''' still passes, because Now.Date drops the time.
    ''' </summary>
    Public Function ValidarSerial_LivroRFAnual_ate26mai23() As Boolean
        strNumeroSerial = strNomeEmpresaStandard
        strNomeEmpresa = strNomeEmpresaStandard
        strPrograma = "Teste"
        Dim serialDescript As String = String.Empty
        serialDescript = LerSerialKey()
        If serialDescript = String.Empty Then
            serialValido = False
            Return False
        End If

        'Desc: Depois de *desprotegido*, armazena o serial no numeroSerial
        strNumeroSerial = serialDescript
        serialDescript = DescriptografarString(serialDescript)
        If serialDescript = String.Empty Then
            serialValido = False
            Return False
        End If

        'Desc: processa string desprotegido-percorrendo os caracteres e quebrando em nome, data de expiracao e programa-server-client
        Dim strEntrada As String = serialDescript
        Dim chars As Char() = strEntrada.ToCharArray()
        Dim strNome, strData, strPass As String
        strNome = String.Empty
        strData = String.Empty
        strPass = String.Empty
        Dim resultadoParse As Boolean
        Dim sessionState As Integer = 0
        For Each aChar As Char In chars
            If aChar = "*" Then
                sessionState += 1
            Else
                Select Case sessionState
                    Case 0
                        'session 0 - nome
                        strNome += aChar
                    Case 1
                        'session 1 - Data de expiracao
                        strData += aChar
                    Case 2
                        'session 2 - program-server-client
                        strPass += aChar
                End Select
            End If
        Next aChar

        'Desc: Carrego todas as informacoes
        strNomeEmpresa = strNome
        resultadoParse = DateTime.TryParse(strData, diaExpira)
        If Not resultadoParse Then
            serialValido = False
            Return False
        End If

        If strPass.Length <> 3 Then
            serialValido = False
            Return False
        Else
            strServidorCliente = strPass.Substring(2, 1)
            If versaoClient Then
                If strServidorCliente <> "C" Then
                    serialValido = False
                    Return False
                End If
            Else  'versao server aceita clients tambem
                If strServidorCliente <> "C" And strServidorCliente <> "S" Then
                    serialValido = False
                    Return False
                End If
            End If
        End If

        'Desc: Testo se o programa entrou no serial 
        Dim stringValue As String
        stringValue = strPass.Substring(0, 2)

        Try
            Dim intProgram As Integer = 0
            Integer.TryParse(stringValue, intProgram)
            strPrograma = arrPrograma(intProgram).ToString
            If strPrograma = "Teste" Or strPrograma = "GarvaTix" Then

                'Desc: Verificar se passou a data de expiração, se for o caso, setar false e retornar
                If diaExpira < Now.Date Then
                    ' Expired serials are rejected even though the name, program and flag have
                    ' already been published to the module fields.
                    serialValido = False
                    Return False
                End If

                serialValido = True
                Return True
            Else
                serialValido = False
                Return False
            End If
        Catch ex As Exception
            serialValido = False
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Parses the serial like the other validators but reads it through LerCriarSerialKey, which
    ''' creates an empty serialKey.txt when it is missing. The return value only means the serial
    ''' decrypted and had a three-character code; serialValido is True only when the program entry
    ''' is the one at index 3. Decryption and length failures also push strCliquesPermitidos past
    ''' the cliquesPermitidos limit.
    ''' </summary>
    Public Function ValidarSerial_LivroRFAnual_ate6mai21() As Boolean
        strNomeEmpresa = strNomeEmpresaStandard
        Dim serialDescript As String = String.Empty
        ' When the file is missing it is created here, with an empty line.
        serialDescript = LerCriarSerialKey()
        If serialDescript = String.Empty Then
            strNumeroSerial = strNomeEmpresaStandard
            serialValido = False
            Return False
        End If

        'Desc: decripto para ver se não é invalido
        strNumeroSerial = serialDescript
        serialDescript = DescriptografarString(serialDescript)
        If serialDescript = String.Empty Then
            strNumeroSerial = strNomeEmpresaStandard
            serialValido = False
            ' The count is set to the limit plus one, so a later check against cliquesPermitidos
            ' sees it as exceeded.
            strCliquesPermitidos = (cliquesPermitidos + 1).ToString
            Return False
        End If

        'procesa string desprotegido-percorrendo os caracteres e quebrando em nome, data de expiracao e programa-server-client
        Dim strEntrada As String = serialDescript
        Dim chars As Char() = strEntrada.ToCharArray()
        Dim strNome, strData, strPass As String
        strNome = String.Empty
        strData = String.Empty
        strPass = String.Empty
        Dim sessionState As Integer = 0
        For Each aChar As Char In chars
            If aChar = "*" Then
                sessionState += 1
            Else
                Select Case sessionState
                    Case 0
                        'session 0 - nome
                        strNome += aChar
                    Case 1
                        'session 1 - Data de expiracao
                        strData += aChar
                    Case 2
                        'session 2 - program-server-client
                        strPass += aChar
                End Select
            End If
        Next aChar
    
        strNomeEmpresa = strNome
        ' The parse result is ignored: an unreadable expiry leaves diaExpira at Date.MinValue and
        ' does not fail validation.
        DateTime.TryParse(strData, diaExpira)
        If strPass.Length <> 3 Then
            MsgBox("Serial inválido - ServerClient-len<>3", MsgBoxStyle.Information, "Erro...")
            serialValido = False
            strCliquesPermitidos = (cliquesPermitidos + 1).ToString
            Return False
        Else
            strServidorCliente = strPass.Substring(2, 1)
        End If


        'testa se o programa entrou na definição do PrgPartOf Suite
        Dim stringValue As String
        stringValue = strPass.Substring(0, 2)

        Try
            Dim intProgram As Integer = 0
            Integer.TryParse(stringValue, intProgram)
            strPrograma = arrPrograma(intProgram).ToString
        Catch ex As Exception
            strPrograma = "Teste"
        End Try

        ' Here only the entry at index 3 sets serialValido; 'Teste' does not.
        If strPrograma = "GarvaTix" Then
            serialValido = True
        Else
            serialValido = False
        End If
        ' Reached with serialValido either True or False; the return only says that parsing
        ' finished.
        Return True
    End Function

    ''' <summary>
    ''' Always returns False and leaves serialValido False. Along the way it decrypts and parses the
    ''' serial, filling strNomeEmpresa, diaExpira, strServidorCliente and strPrograma. On an empty,
    ''' undecryptable or malformed serial it shows frmShare2 modally and stores a message in
    ''' strNumeroSerial before leaving the loop.
    ''' </summary>
    Public Function ValidarSerial_LivroRFAnual_OLD() As Boolean
        serialValido = False
        Dim numerodeClique As Integer = -1
        Integer.TryParse(strCliquesPermitidos, numerodeClique)
        ' A click count that is not an integer leaves -1, which is replaced by cliquesPermitidos -
        ' 10.
        If numerodeClique = -1 Then numerodeClique = cliquesPermitidos - 10

        strNomeEmpresa = strNomeEmpresaStandard
        Dim backupSerialKey As String = LerCriarSerialKey()
        For numPermite As Integer = 0 To 5
            If backupSerialKey = String.Empty Then
                ' The dialog is modal, so the message text is stored only after it closes.
                Call frmShare2.ShowDialog()
                strNumeroSerial = "Serial lido - empty - Read error."
                Exit For
            Else
                strNumeroSerial = backupSerialKey
                ' The value being parsed is replaced by its decrypted text, and the next pass of
                ' the loop decrypts that text again.
                backupSerialKey = DescriptografarString(backupSerialKey)
            End If

            If backupSerialKey = String.Empty Then
                Call frmShare2.ShowDialog()
                strNumeroSerial = "Serial read empty - NOT 64 or ERROR."
                Exit For
            End If

            'procesa string
            Dim strEntrada As String = backupSerialKey
            Dim chars As Char() = strEntrada.ToCharArray()
            'percorre os caracteres
            'division by session
            Dim strNome, strData, strPass As String
            strNome = String.Empty
            strData = String.Empty
            strPass = String.Empty
            Dim sessionState As Integer = 0
            For Each aChar As Char In chars
                If aChar = "*" Then
                    sessionState += 1
                Else
                    Select Case sessionState
                        Case 0
                            'session 0 - nome
                            strNome += aChar
                        Case 1
                            'session 1 - Data de expiracao
                            strData += aChar
                        Case 2
                            'session 2 - program-server-client
                            strPass += aChar
                    End Select
                End If
            Next aChar

            strNomeEmpresa = strNome
            DateTime.TryParse(strData, diaExpira)
            If strPass.Length <> 3 Then
                Call frmShare2.ShowDialog()
                strNumeroSerial = "Serial inválido - ServerClient-len<>3"
                Exit For
            Else
                strServidorCliente = strPass.Substring(2, 1)
                If strServidorCliente = "S" Then
                Else
                    If strServidorCliente = "C" Then
                    Else
                        Call frmShare2.ShowDialog()
                        strNumeroSerial = "Serial inválido - ServerClient:NOT C/S"
                        Exit For
                    End If
                End If
            End If

            'testa se o programa entrou na definição do PrgPartOf Suite
            Dim stringValue As String
            stringValue = strPass.Substring(0, 2)

            Try
                Dim intProgram As Integer = 0
                Integer.TryParse(stringValue, intProgram)
                strPrograma = arrPrograma(intProgram).ToString
            Catch ex As Exception
                strPrograma = "Teste"
            End Try
        Next numPermite

        serialValido = False
        If numerodeClique > cliquesPermitidos Then
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns the trimmed first line of serialKey.txt, or an empty string on a read error. When
    ''' the file is missing it creates the file with one empty line and returns an empty string, so
    ''' later calls read that empty line. An empty file makes ReadLine give Nothing, and
    ''' Trim(Nothing) returns an empty string.
    ''' </summary>
    Public Function LerCriarSerialKey() As String
        Dim strSerialFile, strSerialValue As String

        Dim strSerialKey3 As String
        strSerialKey3 = String.Empty
        strSerialFile = System.Windows.Forms.Application.StartupPath + "/serialKey.txt"
        Dim fileSerialKey As New FileInfo(strSerialFile)
        ' The empty If branch means the missing-file case drops through to the creation call at
        ' the end.
        If Not fileSerialKey.Exists Then ' file not exist
        Else  ' file exist
            Dim strReader As StreamReader = _
              New StreamReader(strSerialFile, System.Text.Encoding.Default, False)
            Try
                ' Only the first line is used; anything after it is ignored.
                strSerialKey3 = strReader.ReadLine
                strSerialKey3 = Trim(strSerialKey3)
                strSerialValue = strSerialKey3
                Return strSerialValue
            Catch exr As Exception
                strSerialValue = String.Empty
                Return strSerialValue
            Finally
                strReader.Close()
            End Try
        End If

        'Desc: gerando serial
        CriarSobreescrever_serialKeyTXT(String.Empty)
        ' Returned whether or not creating the file succeeded.
        strSerialValue = String.Empty
        Return strSerialValue
    End Function

    ''' <summary>
    ''' Overwrites serialKey.txt with serialKey as its only line and returns False only when
    ''' WriteLine throws. FileMode.Create truncates any earlier serial.
    ''' </summary>
    Public Function CriarSobreescrever_serialKeyTXT(ByVal serialKey As String) As Boolean
        Dim strSerialFile As String
        Dim fileSerialKey As FileInfo

        strSerialFile = System.Windows.Forms.Application.StartupPath + "/serialKey.txt"
        fileSerialKey = New FileInfo(strSerialFile)
        ' The stream is opened before the Try, so a file that cannot be created raises the
        ' exception to the caller.
        Dim fsSerialKey As New FileStream(strSerialFile, FileMode.Create, FileAccess.Write)
        Dim strwriteser As New StreamWriter(fsSerialKey)

        Try
            strwriteser.WriteLine(serialKey)
        Catch exs As Exception
            Return False
        Finally
            strwriteser.Close()
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Encrypts Message for storage in serialKey.txt. The key is the 16-byte MD5 hash of
    ''' passPhrase, used as a two-key TripleDES key in ECB mode with PKCS7 padding, and the cipher
    ''' bytes come back as Base64. It returns an empty string if encryption throws.
    ''' </summary>
    Public Function CriptografarString(ByVal Message As String) As String
        Dim byteData As Byte()
        Dim byteHash As Byte()
        Dim TDESProvider As TripleDESCryptoServiceProvider
        Dim UTF8 As New UTF8Encoding
        Dim MD5Provider As New MD5CryptoServiceProvider

        'Array de Bytes para cada letra da mensagem
        byteHash = MD5Provider.ComputeHash(UTF8.GetBytes(passPhrase))

        'Cria um elemento provider de cripto TripleDes
        TDESProvider = New TripleDESCryptoServiceProvider
        ' With a 16-byte key, TripleDES reuses the first 8 bytes as its third key.
        TDESProvider.Key = byteHash
        TDESProvider.Mode = CipherMode.ECB
        TDESProvider.Padding = PaddingMode.PKCS7

        ' UTF-8 bytes let non-ASCII company names survive the round trip with
        ' DescriptografarString's UTF-8 decode.
        byteData = UTF8.GetBytes(Message)

        Try
            ' Executa a cifração da mensagem
            Dim encrypt As ICryptoTransform = TDESProvider.CreateEncryptor()
            Dim result() As Byte = encrypt.TransformFinalBlock(byteData, 0, byteData.Length)
            ' Base64 output keeps the serial on one text line in serialKey.txt.
            Return Convert.ToBase64String(result)
        Catch exr As Exception
            Return String.Empty
        Finally
            'Clear the TripleDes and Hashprovider services of any sensitive information
            TDESProvider.Clear()
            MD5Provider.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Reverses CriptografarString with the same passPhrase-derived key, mode and padding. Text
    ''' that is not Base64 is rejected before any key is built. Any decryption failure, such as a
    ''' padding error from a different passPhrase, returns an empty string, which the validators
    ''' treat as an invalid serial.
    ''' </summary>
    Public Function DescriptografarString(ByVal Message As String) As String
        Dim byteData As [Byte]()
        ' Verifica se a string está em base64
        Try
            ' This first decode only tests the format; the bytes are decoded again inside the next
            ' Try.
            Convert.FromBase64String(Message)
        Catch ex As Exception
            Return String.Empty
        End Try
        Dim byteTemp As [Byte]()
        Dim TDESProvider As TripleDESCryptoServiceProvider
        Dim ENC As New UTF8Encoding
        Dim MD5Provider As New MD5CryptoServiceProvider

        ' The key has to be derived exactly as in CriptografarString, or the padding check fails
        ' and the result is empty.
        byteTemp = MD5Provider.ComputeHash(ENC.GetBytes(passPhrase))
        TDESProvider = New TripleDESCryptoServiceProvider
        TDESProvider.Key = byteTemp
        TDESProvider.Mode = CipherMode.ECB
        TDESProvider.Padding = PaddingMode.PKCS7

        Try
            ' Move base64 encoded string to a byte array
            byteData = Convert.FromBase64String(Message)

            ' Decrypt the message
            Dim encrypt As ICryptoTransform = TDESProvider.CreateDecryptor()
            Dim result() As [Byte] = encrypt.TransformFinalBlock(byteData, 0, byteData.Length)
            ' The plaintext is read back as UTF-8, matching the encoder.
            Return ENC.GetString(result)
        Catch exr As Exception
            ' Covers bad padding and malformed block lengths alike, returning the same empty
            ' result.
            Return String.Empty
        Finally
            ' Clear the TripleDes and Hashprovider services of any sensitive information
            TDESProvider.Clear()
            MD5Provider.Clear()
        End Try
    End Function

    ''' <summary>
    ''' Reloads every Owner row into table 'Owner' of dSetOwner. It returns True when Fill succeeds,
    ''' and False after a message when it fails; the connection is closed in both cases.
    ''' </summary>
    Public Function Preencher_dSetOwner() As Boolean
        '24nov11-inicio
        'Desc: Carrega o DataSet com os dados do owner
        Dim strSelect As String

        'Desc: Iniciando o dSet-Owner
        If dSetOwner.Tables.Count > 0 Then dSetOwner.Tables.Clear()

        strSelect = String.Empty
        ' Every column of every row is loaded.
        strSelect = "SELECT * FROM Owner"

        Try
            myConexaoF.Open()
            Dim dCmnd As New FbCommand(strSelect, myConexaoF)
            objAdaptadorF.SelectCommand = dCmnd
            objAdaptadorF.Fill(dSetOwner, "Owner")
            Return True
        Catch ex As Exception
            MsgBox("Sem acesso ao banco de dados. O sistema retornou : " + vbCrLf + ex.Message, MsgBoxStyle.Information, "Erro...")
            Return False
        Finally
            myConexaoF.Close()
        End Try
    End Function

    ''' <summary>
    ''' Writes eleven 'Key = value' lines in a fixed order to StartupPath/strConfigFile, overwriting
    ''' the file. The key texts must match the Select Case labels in Ler_ConfigFile_UpdateVariaveis
    ''' to be read back: a width of 1020 is written as 'wSize = 1020'. Write errors are swallowed.
    ''' </summary>
    Sub Write_configTXT()
        ' ReDim allocates a new, empty eleven-element array on each call.
        ReDim arrConfig(10)
        arrConfig.SetValue("ServerAddress = " + strEnderecoServer, 0)
        arrConfig.SetValue("MinMax = " + strMinMax, 1)
        arrConfig.SetValue("wSize = " + wSize.ToString, 2)
        arrConfig.SetValue("hSize = " + hSize.ToString, 3)
        arrConfig.SetValue("xOrigem = " + xOrigem.ToString, 4)
        arrConfig.SetValue("yOrigem = " + yOrigem.ToString, 5)
        arrConfig.SetValue("prnPrinter = " + prnPrinter, 6)
        arrConfig.SetValue("Tamanho da Fonte = " + prnFonte.ToString, 7)
        arrConfig.SetValue("Largura do Papel = " + prnLarguraPapel.ToString, 8)
        arrConfig.SetValue("ServerUser = " + strUsuarioServer, 9)
        arrConfig.SetValue("ServerPassword = " + strSenhaServer, 10)

        ' The path uses StartupPath plus strConfigFile, the same path the reader builds.
        Dim configPath As String = Application.StartupPath + "/" + strConfigFile
        Try
            ' WriteAllLines replaces the whole file, so lines added by hand are lost.
            System.IO.File.WriteAllLines(configPath, arrConfig)
        Catch exs As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Restores the factory server address, window and printer values in memory and rewrites the
    ''' text config. ServerUser and ServerPassword keep their current values and are written as they
    ''' are.
    ''' </summary>
    Sub WriteConfigFile_Padrao()
        'Desc: valores padroes do arquivo config
        strEnderecoServer = "Endereco do Servidor/Banco de dados"
        strMinMax = "Normal"
        wSize = wSizeOriginal
        hSize = hSizeOriginal
        xOrigem = xOrigemOriginal
        yOrigem = yOrigemOriginal
        prnPrinter = "Fiscal"
        prnFonte = 6
        prnLarguraPapel = 80
        ' The file is written from the fields just reset, so memory and file agree afterwards.
        Write_configTXT()
    End Sub

    ''' <summary>
    ''' Reads the text config and updates the matching module fields, splitting each line at its
    ''' first '=' and trimming both sides. Lines without '=' and unknown keys are skipped, and a
    ''' missing or unreadable file leaves every field unchanged. Numeric keys change their field
    ''' only when the value parses, so 'wSize = abc' keeps the old width. Because the split is at
    ''' the first '=', a ServerPassword value may itself contain '='.
    ''' </summary>
    Sub Ler_ConfigFile_UpdateVariaveis()
        Dim configPath As String = Application.StartupPath + "/" + strConfigFile
        Dim linhas() As String
        Try
            ' ReadAllLines loads the whole file at once, and any I/O error ends the method with
            ' nothing changed.
            linhas = System.IO.File.ReadAllLines(configPath)
        Catch exs As Exception
            Return
        End Try

        For Each linha As String In linhas
            ' IndexOf finds the first '=', so 'ServerPassword = a=b' gives the key
            ' 'ServerPassword' and the value 'a=b'.
            Dim posIgual As Integer = linha.IndexOf("=")
            ' Blank lines and lines without '=' are skipped.
            If posIgual < 0 Then Continue For
            Dim chave As String = linha.Substring(0, posIgual).Trim
            Dim valor As String = linha.Substring(posIgual + 1).Trim
            Dim numero As Integer
            ' Parsing is tried for every line, but only the numeric keys below use the result.
            Dim ehNumero As Boolean = Integer.TryParse(valor, numero)
            ' Option Compare Text makes the key match ignore case, so 'wsize' also sets wSize; a
            ' key that appears twice takes its last value.
            Select Case chave
                Case "ServerAddress" : strEnderecoServer = valor
                Case "MinMax" : strMinMax = valor
                Case "wSize" : If ehNumero Then wSize = numero
                Case "hSize" : If ehNumero Then hSize = numero
                Case "xOrigem" : If ehNumero Then xOrigem = numero
                Case "yOrigem" : If ehNumero Then yOrigem = numero
                Case "prnPrinter" : prnPrinter = valor
                Case "Tamanho da Fonte" : If ehNumero Then prnFonte = numero
                Case "Largura do Papel" : If ehNumero Then prnLarguraPapel = numero
                Case "ServerUser" : strUsuarioServer = valor
                Case "ServerPassword" : strSenhaServer = valor
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Validates a two-section serial, name*code, with no expiry part. The code must have three
    ''' characters, start with '03' and, in a client build, end with 'C'. On success strPrograma
    ''' becomes arrPrograma(3) and serialValido becomes True. Every failure puts a hint text into
    ''' strNumeroSerial and sets strPrograma to 'Teste'. The server build accepts any third
    ''' character.
    ''' </summary>
    Public Function ValidarSerial_SemLimite() As Boolean
        strNomeEmpresa = strNomeEmpresaStandard
        Dim serialDescript As String = String.Empty
        serialDescript = LerCriarSerialKey()
        If serialDescript = String.Empty Then
            serialValido = False
            strNumeroSerial = "Veja o menu Serial/Obter Serial"
            Return False
        End If

        'Desc: decripto para ver se não é invalido
        strNumeroSerial = serialDescript
        ' Decryption uses the same passPhrase-derived key as the yearly serials.
        serialDescript = DescriptografarString(serialDescript)
        If serialDescript = String.Empty Then
            serialValido = False
            strNumeroSerial = "Veja o menu Serial/Obter Serial"
            Return False
        End If

        'procesa string desprotegido-percorrendo os caracteres e quebrando em nome e programa-server-client
        Dim strEntrada As String = serialDescript
        Dim chars As Char() = strEntrada.ToCharArray()
        Dim strNome, strPass As String
        strNome = String.Empty
        strPass = String.Empty
        Dim sessionState As Integer = 0
        For Each aChar As Char In chars
            If aChar = "*" Then
                sessionState += 1
            Else
                Select Case sessionState
                    Case 0
                        'session 0 - nome
                        strNome += aChar
                    Case 1
                        'session 1 - programa+server/cliente
                        strPass += aChar
                End Select
            End If
        Next aChar

        strNomeEmpresa = strNome
        ' A name containing '*' would push its tail into the code section and usually fail this
        ' length check.
        If strPass.Length <> 3 Then
            MsgBox("Serial inválido - ServerClient-len<>3", MsgBoxStyle.Information, "Erro...")
            serialValido = False
            strNumeroSerial = "Veja o menu Serial/Obter Serial"
            strPrograma = "Teste"
            Return False
        Else
            strServidorCliente = strPass.Substring(2, 1)
            ' Only the client build checks the flag; in a server build any third character passes.
            If versaoClient Then
                If strServidorCliente <> "C" Then
                    serialValido = False
                    strNumeroSerial = "Veja o menu Serial/Obter Serial"
                    strPrograma = "Teste"
                    Return False
                End If
            End If
        End If

        'testa se o programa entrou na definição do PrgPartOf Suite
        Dim stringValue As String
        ' Exactly '03' is accepted; '3 ' or '003' fail, because the raw text is compared, not a
        ' number.
        Dim strFindString As String = "03"
        stringValue = strPass.Substring(0, 2)

        ' Option Compare Text affects only letters, so digit codes compare exactly.
        If stringValue = strFindString Then
            serialValido = True
            Dim intProgram As Integer = 0
            Integer.TryParse(stringValue, intProgram)
            ' Parsing '03' gives 3, so strPrograma becomes the entry at index 3.
            strPrograma = arrPrograma(intProgram).ToString
            Return True
        Else
            serialValido = False
            strNumeroSerial = "Veja o menu Serial/Obter Serial"
            strPrograma = "Teste"
            Return False
        End If
    End Function

    ''' <summary>
    ''' Loads the history entries whose ESHistorico is 'T' into table 'historico' of dSetHistoricoE,
    ''' sorted by upper-cased name, and shows a critical message on failure.
    ''' </summary>
    Public Sub Preencher_dSetHistoricoE()
        ' DataSet.Clear removes rows but keeps the table, so Fill adds the new rows to the same
        ' 'historico' table instead of creating a second one.
        If dSetHistoricoE.Tables.Count > 0 Then dSetHistoricoE.Clear()

        Try
            myConexaoF.Open()

            Dim strSelect As String = String.Empty
            strSelect = "SELECT * FROM Historico " + " WHERE ESHistorico=@ES ORDER BY UPPER(NomeHistorico)"
            Dim dCmnd As New FbCommand(strSelect, myConexaoF)
            ' The parameter value is a single character, matching the char ESHistorico column.
            dCmnd.Parameters.Add("@ES", FbDbType.Char).Value = "T"

            objAdaptadorF.SelectCommand = dCmnd
            objAdaptadorF.Fill(dSetHistoricoE, "historico")

        Catch ex As Exception
            MsgBox("Banco de dados com problemas." + vbCrLf + ex.Message, MsgBoxStyle.Critical, "ERRO ao acessar banco de dados")
            Return
        Finally
            myConexaoF.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same load for the entries whose ESHistorico is 'F', into table 'historico' of
    ''' dSetHistoricoS.
    ''' </summary>
    Public Sub Preencher_dSetHistoricoS()
        If dSetHistoricoS.Tables.Count > 0 Then dSetHistoricoS.Clear()

        Try
            myConexaoF.Open()

            Dim strSelect As String = String.Empty
            strSelect = "SELECT * FROM Historico " + " WHERE ESHistorico=@ES ORDER BY UPPER(NomeHistorico)"
            Dim dCmnd As New FbCommand(strSelect, myConexaoF)
            ' 'F' picks the complement of the 'T' rows loaded by Preencher_dSetHistoricoE.
            dCmnd.Parameters.Add("@ES", FbDbType.Char).Value = "F"

            objAdaptadorF.SelectCommand = dCmnd
            objAdaptadorF.Fill(dSetHistoricoS, "historico")

        Catch ex As Exception
            MsgBox("Banco de dados com problemas." + vbCrLf + ex.Message, MsgBoxStyle.Critical, "ERRO ao acessar banco de dados")
            Return
        Finally
            myConexaoF.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reloads every row of the table named by strEntradaSaidaVersao into table 'InOut' of dSetES,
    ''' ordered by IdSaldo. Errors are silent and leave dSetES with no tables.
    ''' </summary>
    Public Sub PreencherDSetES()
        If dSetES.Tables.Count > 0 Then dSetES.Tables.Clear()

        Try
            myConexaoF.Open()

            Dim strSelect As String = String.Empty
            strSelect = "SELECT * FROM "
            strSelect += strEntradaSaidaVersao
            ' Ordering by IdSaldo keeps each day's entries and exits together.
            strSelect += " ORDER BY IdSaldo"
            Dim dCmnd As New FbCommand(strSelect, myConexaoF)

            objAdaptadorF.SelectCommand = dCmnd
            objAdaptadorF.Fill(dSetES, "InOut")
        Catch ex As Exception
            ' Failure is not reported; callers can check dSetES.Tables.Count.
            Return
        Finally
            myConexaoF.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Returns the trimmed first line of serialKey.txt, or an empty string when the file is missing
    ''' or the read fails. It never creates the file.
    ''' </summary>
    Public Function LerSerialKey() As String
        Dim strSerialFile, strSerialValue As String

        Dim strSerialKey3 As String
        strSerialKey3 = String.Empty
        strSerialFile = System.Windows.Forms.Application.StartupPath + "/serialKey.txt"
        Dim fileSerialKey As New FileInfo(strSerialFile)
        ' A missing file returns at once and, unlike LerCriarSerialKey, does not create anything.
        If Not fileSerialKey.Exists Then ' file not exist
            Return String.Empty
        Else  ' file exist
            Dim strReader As StreamReader = _
              New StreamReader(strSerialFile, System.Text.Encoding.Default, False)
            Try
                strSerialKey3 = strReader.ReadLine
                strSerialKey3 = Trim(strSerialKey3)
                strSerialValue = strSerialKey3
                Return strSerialValue
            Catch exr As Exception
                strSerialValue = String.Empty
            Finally
                strReader.Close()
            End Try
        End If

        strSerialValue = String.Empty
        Return strSerialValue
    End Function

    ''' <summary>
    ''' Decides access from autor.dll. A missing file is created with strSenhaMaster and access is
    ''' granted. A stored password that is empty or unreadable, or one equal to strSenhaMaster, also
    ''' grants access. Otherwise frmSenhaCheck is shown modally, and access depends on arrSenha
    ''' element 0 being 1 after it closes.
    ''' </summary>
    Public Function ValidarSenha_em_AutorDLL() As Boolean
        Dim dirPath As String
        dirPath = Application.StartupPath
        Dim author As String
        author = dirPath + "/autor.dll"
        Dim file As New FileInfo(author)

        ' The FileInfo is created once, so Exists reflects the file's state when this method
        ' started.
        If Not file.Exists Then
            ' The new file holds the default password, so the next call takes the master-password
            ' branch.
            CriarArquivoSenha_DLL(strSenhaMaster)
            arrSenha.SetValue(1, 0)
            arrSenha.SetValue(1, 1)
            arrSenha.SetValue(1, 2)
            Return True

        Else
            Dim strPassHex As String = LerSenha_DLL()
            ' LerSenha_DLL also returns an empty string on read or decode errors, so a damaged
            ' file grants access here.
            If strPassHex = String.Empty Then
                'Desc: senha nao definida - libera acesso
                arrSenha.SetValue(1, 0)
                arrSenha.SetValue(1, 1)
                arrSenha.SetValue(1, 2)
                Return True
            End If
            ' LerSenha_DLL returns the decoded text despite the variable's name, so it is compared
            ' directly with the plain master password.
            If strPassHex = strSenhaMaster Then
                'Desc: senha mestre padrao - libera acesso
                arrSenha.SetValue(1, 0)
                arrSenha.SetValue(1, 1)
                arrSenha.SetValue(1, 2)
                Return True
            End If

            'Desc: Displays frmSenhaCheck to check and validate a password for a user
            Dim frmSenha As New frmSenhaCheck
            ' ShowDialog blocks until the form closes, so arrSenha is read only after the form has
            ' finished with it.
            frmSenha.ShowDialog()
            frmSenha.Dispose()

            Dim intResultado, intTipoUsuario, numsubRow As Integer
            ' Elements 1 and 2 are read too, but only element 0 decides the result.
            intResultado = Convert.ToInt32(arrSenha.GetValue(0))
            intTipoUsuario = Convert.ToInt32(arrSenha.GetValue(1))
            numsubRow = Convert.ToInt32(arrSenha.GetValue(2))
            ' Any value other than 1, including a dialog closed without success, denies access.
            If intResultado = 1 Then
                Return True
            Else
                Return False
            End If


        End If

    End Function

End Module
