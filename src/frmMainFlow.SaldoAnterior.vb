Imports System.Data.OleDb

Partial Public Class frmMainFlow
    Inherits Form

    ''' <summary>
    ''' Searches the yearly Saldo tables for a stored balance, starting with the table for yyyy. It
    ''' returns False only when reading a found value throws. If nothing is found it returns True
    ''' with saldoFound = 1 and diaFound set to 31/12 of the year before, for example yyyy 2016
    ''' gives "31/12/2015".
    ''' </summary>
    Public Function GetUltimoSaldoAnteriorTableSaldo(ByVal yyyy As Integer) As Boolean
        'Localiza último saldo anterior - procura saldo anterior de até cinco anos retroativos
        Dim nomeTableS As String
        Dim arrayNomeTables As New ArrayList
        arrayNomeTables = GetTablesSaldo() 'obtém todas as tabelas de saldo do banco de dados
        Dim intQtdTables As Integer = arrayNomeTables.Count
        nomeTableS = "Saldo" & Convert.ToString(yyyy)
        ' 1 marks "no balance found". UpdateSaldoAtual writes a balance of exactly 1 as null, so
        ' this default ends up stored as null.
        saldoFound = 1
        ' This is a day-first string, so parsing it later needs a culture that reads dd/MM. Under
        ' an MM/dd culture the parse throws.
        diaFound = "31/12/" & Convert.ToString(yyyy - 1)
        ' There is at most one pass per Saldo table in the database, and the loop stops at the
        ' first usable balance.
        For i As Integer = intQtdTables - 1 To 0 Step -1                      'A variável intQtdTables informa quantas serão as tabelas de saldo existentes, dando início de on de parar a partir do ano atual informado. Nesse caso não há necessidade de retroagir no tempo. Isso porque, quando um novo banco de dados é criado, automaticamente a tabela de todos os saldos do ano anterior é criada. Por exemplo: será criada a table 'Saldo1951' ao se criar uma nova tabela  Saldo1952
            ' Fill appends into an existing "saldo" table, so the table must be cleared first.
            ' Otherwise Rows(0) could belong to an earlier table.
            If dSetSaldo.Tables.Count > 0 Then        'Se existir algum registro, deve ser limpo 
                dSetSaldo.Tables.Clear()
            End If
            Preencher_dSetSaldo(nomeTableS)                      'Adaptador de todos os registros 
            If dSetSaldo.Tables.Count > 0 Then                                                    'Se existir algum registro buscado no banco de dados ACCESS
                If dSetSaldo.Tables(0).Rows.Count > 0 Then                                        'Preenche a tabela 
                    ' "Saldo" is five characters, so characters 5 to 8 hold the year, for example
                    ' "Saldo2016" gives 2016. A shorter or non-numeric name throws here.
                    Dim anoTabela As Integer = Convert.ToInt32(nomeTableS.Substring(5, 4))
                    Dim colunaSaldo, colunaDia As Integer
                    ' A table of the requested year keeps its balance in column 2 and its day in
                    ' column 1. Other years use columns 4 and 3.
                    If anoTabela = yyyy Then
                        colunaSaldo = 2
                        colunaDia = 1
                    Else
                        colunaSaldo = 4
                        colunaDia = 3
                    End If
                    ' A null balance does not end the search; the loop moves on to the next table.
                    If Not System.DBNull.Value.Equals(dSetSaldo.Tables(0).Rows(0)(colunaSaldo)) Then
                        If dSetSaldo.Tables(0).Rows(0)(colunaSaldo) Is Nothing Then
                        Else
                            Try
                                If dSetSaldo.Tables(0).Rows(0)(colunaSaldo) Is DBNull.Value Then
                                    saldoFound = 1
                                Else
                                    saldoFound = Convert.ToDecimal(dSetSaldo.Tables(0).Rows(0)(colunaSaldo))
                                End If
                                diaFound = Convert.ToString(dSetSaldo.Tables(0).Rows(0)(colunaDia))
                            Catch ex As Exception
                                MsgBox("Erro inesperado. Caso continue, use o menu Cópia de Segurança/Restaurar Banco de Dados para recuperar sua base de dados.", MsgBoxStyle.Information, "Erro...")
                                Return False
                            End Try
                            ' Leaves the loop as soon as a balance is read, so older tables are
                            ' never consulted.
                            Exit For
                        End If
                    End If
                End If
            End If
            ' From the second pass on, the name is the table of one year earlier each pass, so anoTabela
            ' differs from yyyy and columns 4 and 3 are read.
            nomeTableS = "Saldo" & Convert.ToString(yyyy - (intQtdTables - i))   'Ano abaixo...
        Next
        Return True
    End Function
    ''' <summary>
    ''' Loads every row of the named table into the "saldo" table of dSetSaldo. The table name is
    ''' joined into the SQL text because an identifier cannot be passed as a parameter. Errors are
    ''' only shown in a message box and not rethrown, so callers see no table or no rows.
    ''' </summary>
    Public Sub Preencher_dSetSaldo(ByVal anoArgumento As String) 'ok
        Try
            myConexaoF.Open()

            Dim comandoSQL As String = "SELECT * FROM "
            comandoSQL += anoArgumento
            Dim cmdW0 As New FirebirdSql.Data.FirebirdClient.FbCommand(comandoSQL, myConexaoF)
            objAdaptadorF.SelectCommand = cmdW0
            objAdaptadorF.Fill(dSetSaldo, "saldo")
            Dim numeroSaldos As Integer = dSetSaldo.Tables.Count

        Catch ex As Exception
            MsgBox("ERRO ao acessar banco de dados." & vbCrLf & "O sistema retornou(GetUltimoSaldo) -" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "ERRO...")
        Finally
            ' Runs even after a failed open or fill, so the shared Firebird connection is never
            ' left open.
            myConexaoF.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Expects dSetLivro.Tables(0) to be loaded already. dia is parsed with the current culture.
    ''' The day and balance found are left in diaFound and saldoFound.
    ''' </summary>
    Public Function GetUltimoSaldoAnterior(ByVal dia As String) As Boolean
        'Localiza último saldo do dia anterior anterior.
        Dim dtp As Date = Convert.ToDateTime(dia)
        Dim index As Integer = dSetLivro.Tables(0).Rows.Count

        Dim i As Integer
        Dim dateIncluded As Boolean = False
        Dim diaRecebimentoSaldoAnterior As String = String.Empty
        Dim saldoRecebidoAnterior As Decimal

        Dim diaRec As Date
        Dim sAnterior As Decimal
        ' When no row matches, the VB For counter ends at index, one past the last row.
        For i = 0 To index - 1
            diaRec = Convert.ToDateTime(dSetLivro.Tables(0).Rows(i)(1))
            If diaRec = dtp Then
                Exit For 'saldo anterior já existe, vamos buscá-lo
            End If
        Next
        dateIncluded = False
        diaRecebimentoSaldoAnterior = String.Empty
        ' Scans backwards from just before the matching row. Example: with 5 rows and a match at
        ' row 3, rows 2, 1, 0 are checked; with no match, rows 4 down to 0 are checked. A non-null
        ' column 5 marks a row that holds a previous balance.
        For i = i - 1 To 0 Step -1               'vamos voltar para o primeiro 'Saldo Anterior' e verificar se o próprio dia anterior já existe. Sempre existirá o 'Saldo Anterior' porque é criado assim que o período for fechado.
            If Not System.DBNull.Value.Equals(dSetLivro.Tables(0).Rows(i)(5)) Then
                If dSetLivro.Tables(0).Rows(i)(5) Is Nothing Then
                    Continue For
                End If
                sAnterior = Convert.ToDecimal(dSetLivro.Tables(0).Rows(i)(5))
                dateIncluded = True
                saldoRecebidoAnterior = sAnterior
                diaRecebimentoSaldoAnterior = Convert.ToString(dSetLivro.Tables(0).Rows(i)(1))
                Exit For
            End If
        Next           'Caso não tenha sido incluídos no último 'Saldo Anterior', vamos verificar se há um Saldo Anterior menor que o que estamos procurando. Nesse caso, vamos usar o valor dele.
        If dateIncluded = False Then
            If dSetSaldo.Tables.Count > 0 Then        'Se existir algum registro, deve ser limpo
                dSetSaldo.Tables.Clear()
            End If
            Try
                ' This fallback reads through the OleDb connection myConexao, not the Firebird
                ' one.
                myConexao.Open()               'Pode ser que não exita nenhum saldo, mas sabe-se que há saldo na tabela 'Saldo'
                Dim comandoSQL As String = "SELECT * FROM "
                comandoSQL += strSaldoVersao      'Selecione os saldos da tabela 'Saldo'
                Dim cmdW0 As New OleDbCommand(comandoSQL, myConexao)  'Objeto Select Command para o adaptador
                objAdaptador.SelectCommand = cmdW0      'Adaptador
                objAdaptador.Fill(dSetSaldo, "saldo")      'Preenche dSetSaldo com os registros de saldo localozado na tabela 'saldo'(ACCESS)
            Catch ex As Exception
                MsgBox("ERRO ao acessar banco de dados." & vbCrLf & "O sistema retornou(GetUltimoSaldo) -" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "ERRO...")
                Return False
            Finally
                myConexao.Close()
            End Try
            If dSetSaldo.Tables.Count > 0 Then
                If dSetSaldo.Tables(0).Rows.Count > 0 Then       'Tratar para procurar saldo anterior nas tabelas saldoxxxx
                    ' Only the first row of the table is used.
                    diaRecebimentoSaldoAnterior = Convert.ToString(dSetSaldo.Tables(0).Rows(0)(1))
                    saldoRecebidoAnterior = Convert.ToDecimal(dSetSaldo.Tables(0).Rows(0)(2))
                Else
                    Return False    'nÕ HÁ registros
                End If
            Else
                Return False      'nÕ HÁ registros
            End If
        Else
        End If
        saldoFound = saldoRecebidoAnterior
        diaFound = diaRecebimentoSaldoAnterior
        Return True
    End Function
    ''' <summary>
    ''' Sets dteDiaAnterior and decSaldoAnterior for dia. If no stored day is found it uses 31/12 of
    ''' the year before dia. If the loop finds no row equal to dia, the function ends and returns
    ''' False by default.
    ''' </summary>
    Public Function GetSaldoAnterior_para_mnuIncluirAno(ByVal dia As String) As Boolean
        'Localiza último saldo do dia anterior anterior.
        Dim Ano, indiceIndex As Integer
        Dim dtp As Date = Convert.ToDateTime(dia)
        Dim diaAno = dtp.Year
        Dim dateIncluded As Boolean
        Dim dtDiaAtual As Date
        Dim dateTemp As Date
        Dim valor_esta_dentro_do_direito_de_escolha_saldo_anterior As Boolean

        ' The year comes from characters 5 to 8 of strSaldoVersao. This call guarantees that
        ' dSetSaldoAnterior holds a row before Rows(0) is read below.
        valor_esta_dentro_do_direito_de_escolha_saldo_anterior = GetSaldoDaTabelaSaldoAnterior(Convert.ToInt32(strSaldoVersao.Substring(5, 4)))           'A tabela SaldoxxxY1999 cria a table 'SaldoAnteriorxxxY1999' na linha 2065. A table SaldoAnterior é criada tbm in linha 2001
        If Not valor_esta_dentro_do_direito_de_escolha_saldo_anterior Then
            Return False
        End If
        dateIncluded = GetLastDay()
        If dateIncluded = False Then 'Retorno não identificou ú`tima data
            ' & binds more loosely than -, so the year is subtracted first, for example 2016 gives
            ' "31/12/2015".
            dteDiaAnterior = Convert.ToDateTime("31/12/" & diaAno - 1)
            decSaldoAnterior = Convert.ToDecimal(dSetSaldoAnterior.Tables(0).Rows(0)(2))
            Return True
        End If
        dateTemp = Convert.ToDateTime(dSetLastDay.Tables(0).Rows(0)(1))
        ' dSetLastDay holds the latest row with a balance, so any later day takes that balance.
        If dtp > dateTemp Then
            dteDiaAnterior = Convert.ToDateTime(dSetLastDay.Tables(0).Rows(0)(1))
            decSaldoAnterior = Convert.ToDecimal(dSetLastDay.Tables(0).Rows(0)(2))
            Return True
        ElseIf dtp <= dateTemp Then
            'Se for primeiro de janeiro ou o primeiro dia do livro, vamos buscar o saldo no dSetSaldoAnterior do que veio da tabela 'Saldo' de cada book do banco de dados.
            If (dtp.Day = 1 And dtp.Month = 1) Or dtp = Convert.ToDateTime(dSetLivro.Tables(0).Rows(0)(1)) Then
                dteDiaAnterior = Convert.ToDateTime(dSetSaldoAnterior.Tables(0).Rows(0)(1))
                decSaldoAnterior = Convert.ToDecimal(dSetSaldoAnterior.Tables(0).Rows(0)(2))
                Return True
            End If

            'Caso seja uma data menor, vamos buscar o dia anterior
            Dim index As Integer = dSetLivro.Tables(0).Rows.Count
            ' dSetLivro was reloaded by GetLastDay ordered by DiaSaldoAtual, so the row before the
            ' match is the previous day on record.
            For indiceIndex = 0 To index - 1
                dtDiaAtual = Convert.ToDateTime(dSetLivro.Tables(0).Rows(indiceIndex)(1))
                If dtDiaAtual = dtp Then
                    dteDiaAnterior = Convert.ToDateTime(dSetLivro.Tables(0).Rows(indiceIndex - 1)(1))
                    decSaldoAnterior = Convert.ToDecimal(dSetLivro.Tables(0).Rows(indiceIndex - 1)(2))
                    Return True
                End If
            Next
        End If
    End Function
    ''' <summary>
    ''' Same as GetSaldoAnterior_para_mnuIncluirAno, except that without a last day it takes the
    ''' date stored in dSetSaldoAnterior instead of 31/12 of the year before.
    ''' </summary>
    Public Function GetSaldoAnterior(ByVal dia As String) As Boolean
        'Localiza último saldo do dia anterior anterior.
        Dim Ano, indiceIndex As Integer
        Dim dtp As Date = Convert.ToDateTime(dia)
        Dim dateIncluded As Boolean
        Dim dtDiaAtual As Date
        Dim dateTemp As Date
        Dim valor_esta_dentro_do_direito_de_escolha_saldo_anterior As Boolean

        valor_esta_dentro_do_direito_de_escolha_saldo_anterior = GetSaldoDaTabelaSaldoAnterior(Convert.ToInt32(strSaldoVersao.Substring(5, 4)))           'A tabela SaldoxxxY1999 cria a table 'SaldoAnteriorxxxY1999' na linha 2065. A table SaldoAnterior é criada tbm in linha 2001

        If Not valor_esta_dentro_do_direito_de_escolha_saldo_anterior Then
            Return False
        End If


        dateIncluded = GetLastDay()
        If dateIncluded = False Then 'Retorno não identificou ú`tima data
            dteDiaAnterior = Convert.ToDateTime(dSetSaldoAnterior.Tables(0).Rows(0)(1))
            decSaldoAnterior = Convert.ToDecimal(dSetSaldoAnterior.Tables(0).Rows(0)(2))
            Return True  'Lá em cima informa que se retornar False, o sistema assume que não há Saldo Anterior incluso.
        End If
        dateTemp = Convert.ToDateTime(dSetLastDay.Tables(0).Rows(0)(1))
        If dtp > dateTemp Then
            dteDiaAnterior = Convert.ToDateTime(dSetLastDay.Tables(0).Rows(0)(1))
            decSaldoAnterior = Convert.ToDecimal(dSetLastDay.Tables(0).Rows(0)(2))
            Return True
        ElseIf dtp <= dateTemp Then
            'Se for primeiro de janeiro ou o primeiro dia do livro, vamos buscar o saldo no dSetSaldoAnterior do que veio da tabela 'Saldo' de cada book do banco de dados.
            If (dtp.Day = 1 And dtp.Month = 1) Or dtp = Convert.ToDateTime(dSetLivro.Tables(0).Rows(0)(1)) Then
                dteDiaAnterior = Convert.ToDateTime(dSetSaldoAnterior.Tables(0).Rows(0)(1))
                decSaldoAnterior = Convert.ToDecimal(dSetSaldoAnterior.Tables(0).Rows(0)(2))
                Return True
            End If
            'Caso seja uma data menor, vamos buscar o dia anterior
            Dim index As Integer = dSetLivro.Tables(0).Rows.Count
            For indiceIndex = 0 To index - 1
                dtDiaAtual = Convert.ToDateTime(dSetLivro.Tables(0).Rows(indiceIndex)(1))
                If dtDiaAtual = dtp Then
                    dteDiaAnterior = Convert.ToDateTime(dSetLivro.Tables(0).Rows(indiceIndex - 1)(1))
                    decSaldoAnterior = Convert.ToDecimal(dSetLivro.Tables(0).Rows(indiceIndex - 1)(2))
                    Return True
                End If
            Next
        End If
    End Function
    ''' <summary>
    ''' Uses saldoFound and diaFound as working state, then rebuilds dSetSaldoAnterior as a one-row
    ''' table from them.
    ''' </summary>
    Public Function GetSaldoAnteriorOLD(ByVal dia As String) As Boolean
        'Localiza último saldo do dia anterior anterior.
        Dim dtp As Date = Convert.ToDateTime(dia)
        Dim index As Integer = dSetLivro.Tables(0).Rows.Count
        Dim i As Integer
        Dim dateIncluded As Boolean = False

        For i = 0 To index - 1
            Dim dtDiaAtual As Date = Convert.ToDateTime(dSetLivro.Tables(0).Rows(i)(1))
            If dtDiaAtual = dtp Then
                Exit For 'saldo anterior já existe, vamos buscá-lo
            End If
        Next
        dateIncluded = False
        saldoFound = 1
        diaFound = String.Empty

        diaFound = "31/12/" & Convert.ToString(dtp.Year - 1)
        For i = i - 1 To 0 Step -1               'vamos voltar para o primeiro 'Saldo Anterior' e verificar se o próprio dia anterior já existe. Sempre existirá o 'Saldo Anterior' porque é criado assim que o período for fechado.
            If Not System.DBNull.Value.Equals(dSetLivro.Tables(0).Rows(i)(5)) Then
                If dSetLivro.Tables(0).Rows(i)(5) Is Nothing Then
                    Continue For
                End If
                Dim sAnterior As Decimal = Convert.ToDecimal(dSetLivro.Tables(0).Rows(i)(5))
                dateIncluded = True
                saldoFound = sAnterior   'Nova linha
                diaFound = Convert.ToString(dSetLivro.Tables(0).Rows(i)(1))   'Nova linha
                Exit For
            End If
        Next           'Caso não tenha sido incluídos no último 'Saldo Anterior', vamos verificar se há um Saldo Anterior menor que o que estamos procurando. Nesse caso, vamos usar o valor dele.
        If dateIncluded = False Then
            'no techo abaixo, caso a tabela saldoAnterior contenha apenas uma linha assim que é zerada a tabela SaldoAnteriorxxxx no dia 31 de dez do ano seguido do Y, o rotina abaixo buscará o valor do saldo e data no módulo, linha 1984.
            GetUltimoSaldoAnteriorTableSaldo(dtp.Year)
        End If
        ' The table is built only after the search, because the search reads dSetSaldo, not
        ' dSetSaldoAnterior.
        Dim dt As New DataTable("SaldoAnterior")
        If dSetSaldoAnterior.Tables.Count > 0 Then ' Se existir algum registro, deve ser limpo
            dSetSaldoAnterior.Tables.Clear()
        End If
        Dim dc As DataColumn = dt.Columns.Add("colDia", Type.GetType("System.String"))
        Dim dc2 As DataColumn = dt.Columns.Add("colSaldo", Type.GetType("System.Decimal"))
        Dim dr As DataRow = dt.NewRow
        dt.Rows.Add(dr)
        dSetSaldoAnterior.Tables.Add(dt)
        ' In this two-column layout the day is at index 0 and the balance at index 1.
        dSetSaldoAnterior.Tables(0).Rows(0)(0) = diaFound
        dSetSaldoAnterior.Tables(0).Rows(0)(1) = saldoFound
        Return True
    End Function
    ''' <summary>
    ''' Reloads dSetLivro from the book table and leaves in dSetLastDay only the latest row whose
    ''' column 2 is not null. It returns False on a database error, on an empty book, or when every
    ''' column 2 is null.
    ''' </summary>
    Public Function GetLastDay() As Boolean   'Localiza o último saldo anterior inserido no box da tela
        If dSetLastDay.Tables.Count > 0 Then        'SE EXISTIR ALGUM REGISTRO, DEVE SER LIMPO
            dSetLastDay.Tables.Clear()
        End If

        ' Other methods read dSetLivro after this call, so it always reflects a fresh, ordered
        ' load.
        If dSetLivro.Tables.Count > 0 Then        'SE EXISTIR ALGUM REGISTRO, DEVE SER LIMPO
            dSetLivro.Tables.Clear()
        End If

        Try                 'Coloca em dSetLivro todos os registros de um ano (book) para pesquisar e localizar o último saldo anterior incluso.
            myConexaoF.Open()
            Dim strComando As String = String.Empty
            strComando = "SELECT * FROM "
            strComando += strSaldoVersao
            strComando += " ORDER BY DiaSaldoAtual"
            Dim cmdSelect As New FirebirdSql.Data.FirebirdClient.FbCommand(strComando, myConexaoF)
            objAdaptadorF.SelectCommand = cmdSelect
            objAdaptadorF.Fill(dSetLivro, "livro")
        Catch ex As Exception
            MsgBox("Banco de dados com problemas." & vbCrLf & "O sistema retornou-GetLastDay-:" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "ERRO ao acessar banco de dados")
            Return False
        Finally
            myConexaoF.Close()
        End Try
        Dim qt As Integer
        Dim ic As Integer
        If dSetLivro.Tables.Count > 0 Then         'if1  (Se não tiver registros retornar falso)
            qt = dSetLivro.Tables(0).Rows.Count
        End If
        ' Walks backwards from the latest DiaSaldoAtual, so the first hit is the most recent
        ' balance. With no table loaded, qt stays 0 and the loop does not run.
        For ic = qt - 1 To 0 Step -1
            If dSetLivro.Tables(0).Rows(ic)(2) Is DBNull.Value Then           'if2  (Se o campo LimiteSaldoAnterior for nulo passar para o próximo registro)
            Else
                If dSetLivro.Tables(0).Rows(ic)(2) Is Nothing Then
                    Continue For
                End If
                Try
                    ' Clone copies only the schema, so after the import the table holds exactly
                    ' one row.
                    dSetLastDay = dSetLivro.Clone 'Cria a estrutura de dsetLastDay
                    dSetLastDay.Tables(0).ImportRow(dSetLivro.Tables(0).Rows(ic))
                    Return True
                Catch ex As Exception
                    Return False
                End Try
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Loads SaldoAnterior and makes sure it has a first row with a day and a balance. If the table
    ''' was missing it is created. If the table is empty, a row with 31/12 of AnoSaldo and 0 is
    ''' inserted and the table reloaded. It returns False only when the first load fails.
    ''' </summary>
    Public Function GetSaldoDaTabelaSaldoAnterior(ByVal AnoSaldo As Integer) As Boolean
        Dim boolEtapa1, booletapa2 As Boolean


        Dim boolPreenchido As Boolean = PreencherDsetSaldoAnterior()


        If boolPreenchido = False Then Return False
        If dSetSaldoAnterior.Tables.Count > 0 Then        'If1 Se existir algum registro buscado no banco de dados ACCESS(Tabela SaldoAnterior)
            If dSetSaldoAnterior.Tables(0).Rows.Count <= 0 Then        'If2
                boolEtapa1 = True
            Else 'Deu certo e existe saldo na tabela saldoAnterior
                'Retorna True
            End If
        Else 'Não possui nenhum registro
            'Criar table, mas não inserir linha pois não há um saldo
            booletapa2 = True
            boolEtapa1 = True


        End If
        ' It3 –Mantém os dois falser porque não se sabe qual saldo será inserido
        If booletapa2 = True Then
            ' The table must exist before the dummy row is inserted below.
            CriarTableSaldoAnteriorFB(AnoSaldo)
        End If
        If boolEtapa1 = True Then      'Mantém os dois falser porque não se sabe qual saldo será inserido
            dteDiaAnterior = Convert.ToDateTime("31/12/" & AnoSaldo.ToString) 'Data dummy
            decSaldoAnterior = 0                            'Saldo dummy     
            Dim nomeTabela As String = "SaldoAnterior" & Convert.ToString(AnoSaldo)
            InsertLinha_table_SaldoAnterior(nomeTabela)
            PreencherDsetSaldoAnterior()
        End If

        ' A null day becomes 31/12 of the book year taken from strSaldoVersao. This only changes
        ' the in-memory row.
        If dSetSaldoAnterior.Tables(0).Rows(0)(1) Is DBNull.Value Then
            'NESSE CASO, SEMPRE SERÁ VÁLIDO APENAS O SALDO DO FECHAMENTO DO ANO ANTERIOR.
            'ISSO PORQUE OS SALDOS SERÃO ATUALIZADOS AUTOMATICAMENTE DE ACORDO O PATRIMONIO CALCULADO, CASO SEJA(SE É MENOR QUE 1.00) EXCLUÍCO.
            'SE NESSE CASO EXISTIR APENAS UM REGISTRO QUE FOI AUTOMATICAMENTE CRIADO, NENHUM SALDO ANTERIOR EXISTE, DECLARADO COM O VALOR MENOR
            dSetSaldoAnterior.Tables(0).Rows(0)(1) = Convert.ToDateTime("31/12/" & strSaldoVersao.Substring(5, 4))
        End If
        ' A null balance becomes 0, so Convert.ToDecimal on column 2 cannot meet DBNull.
        If dSetSaldoAnterior.Tables(0).Rows(0)(2) Is DBNull.Value Then
            dSetSaldoAnterior.Tables(0).Rows(0)(2) = 0D
        End If

        Return True
    End Function
    Public Function PreencherDsetSaldoAnterior() As Boolean
        If dSetSaldoAnterior.Tables.Count > 0 Then        'Se existir algum registro, deve ser limpo
            dSetSaldoAnterior.Tables.Clear()
        End If
        Try
            '1 - Buscar o último registro não fechado no banco de dados ACCESS.
            myConexaoF.Open()
            Dim comandoSQL As String = "SELECT * FROM "
            comandoSQL += strSaldoAnteriorVersao

            Dim cmdW0 As New FirebirdSql.Data.FirebirdClient.FbCommand(comandoSQL, myConexaoF)   'Objeto Select Command para o adaptador
            objAdaptadorF.SelectCommand = cmdW0      'Adaptador
            objAdaptadorF.Fill(dSetSaldoAnterior, "saldoanterior")      'Preenche dSetSaldoAnterior com os registros de saldoAnterior localozado na tabela 'SaldoAnterior'(ACCESS)
            Return True
        Catch ex As Exception
            MsgBox("ERRO ao acessar banco de dados." & vbCrLf & "O sistema retornou(GetSaldoDa TabelaSaldoAnterior) -" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "ERRO...")
            Return False
        Finally
            myConexaoF.Close()
        End Try
    End Function
    ''' <summary>
    ''' Loads into dSetSaldoAnterior only the SaldoAnterior rows whose DiaSaldoAnterior falls in
    ''' AnoSaldo.
    ''' </summary>
    Public Function GetSaldoDaTabelaSaldo(ByVal AnoSaldo As Integer) As Boolean
        'Localiza último saldo anterior da tabela saldo, não saldoAnterior
        Dim nomeTableSaldoAnterior As String
        If dSetSaldoAnterior.Tables.Count > 0 Then        'Se existir algum registro, deve ser limpo
            dSetSaldoAnterior.Tables.Clear()
        End If

        Try
            myConexaoF.Open()
            Dim comandoSQL As String = "SELECT * FROM "
            comandoSQL += strSaldoAnteriorVersao
            comandoSQL += " WHERE Extract( Year From DiaSaldoAnterior)=@Ano"
            Dim cmdW0 As New FirebirdSql.Data.FirebirdClient.FbCommand(comandoSQL, myConexaoF)   'Objeto Select Command para o adaptador
            cmdW0.Parameters.Add("@Ano", FirebirdSql.Data.FirebirdClient.FbDbType.Integer).Value = AnoSaldo
            objAdaptadorF.SelectCommand = cmdW0      'Adaptador
            objAdaptadorF.Fill(dSetSaldoAnterior, "saldoanterior")      'Preenche dSetSaldoAnterior com os registros de saldo localozado na tabela 'saldo'(ACCESS)
        Catch ex As Exception
            MsgBox("ERRO ao acessar banco de dados." & vbCrLf & "O sistema retornou(GetSaldoTableSaldo) -" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "ERRO...")
            Return False
        Finally
            myConexaoF.Close()
        End Try
        Return True
    End Function
    Public Function GetSaldoDaTabelaSaldoOLD(ByVal AnoSaldo As Integer) As Boolean
        'Localiza último saldo anterior da tabela saldo, não saldoAnterior
        If dSetSaldoAnterior.Tables.Count > 0 Then        'Se existir algum registro, deve ser limpo
            dSetSaldoAnterior.Tables.Clear()
        End If

        Try
            myConexao.Open()
            Dim comandoSQL As String = "SELECT * FROM Saldo WHERE DatePart('yyyy',[DiaSaldo])=parAno"
            Dim cmdW0 As New OleDbCommand(comandoSQL, myConexao)   'Objeto Select Command para o adaptador
            ' OleDb binds parameters by position, not by name, so this must stay the only
            ' placeholder or keep its order.
            cmdW0.Parameters.Add("parAno", OleDbType.Integer).Value = AnoSaldo
            objAdaptador.SelectCommand = cmdW0      'Adaptador
            objAdaptador.Fill(dSetSaldoAnterior, "saldoanterior")      'Preenche dSetSaldoAnterior com os registros de saldo localozado na tabela 'saldo'(ACCESS)
        Catch ex As Exception
            MsgBox("ERRO ao acessar banco de dados." & vbCrLf & "O sistema retornou(GetSaldoTableSaldo) -" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "ERRO...")
            Return False
        Finally
            myConexao.Close()
        End Try
        Return True
    End Function
    Private Sub UpdateSaldoAnteriorOLD(ByVal DiaS As Date, ByVal SaldoS As Decimal)
        Dim ano As Integer = DiaS.Year
        ' The three parameters are added below in the same order as their placeholders, which
        ' OleDb needs because it binds by position. Every row dated in that year gets the new day
        ' and balance.
        Dim comandoSQL As String = "UPDATE Saldo SET DiaSaldo=parDiaSaldo, Saldo=parSaldo WHERE DatePart('yyyy',[DiaSaldo])=parAno"
        Dim cmdW2 As New OleDbCommand(comandoSQL, myConexao)  'Objeto Update Command para o adaptador
        cmdW2.Parameters.Add("parDiaSaldo", OleDbType.Date).Value = DiaS
        cmdW2.Parameters.Add("parSaldo", OleDbType.Double).Value = SaldoS
        cmdW2.Parameters.Add("parAno", OleDbType.Numeric).Value = ano
        Try
            myConexao.Open()          'queremos gravar no ACCESS
            Dim intRegistosAfetados As Integer
            intRegistosAfetados = cmdW2.ExecuteNonQuery   'intRegistroAfetados recebe o número de registros inclusos no ACCESS²
            If intRegistosAfetados > 0 Then
            Else
            End If
        Catch ex As Exception
            MsgBox("ERRO - Saldo anterior NÃO foi atualizado." & vbNewLine & "O sistema retornou: -UpdateSaldoAnterior- " & ex.Message, MsgBoxStyle.Information, "ERRO no banco de dados...")
        Finally
            myConexao.Close()
            ' The cursor is reset even when the update fails.
            Cursor.Current = System.Windows.Forms.Cursors.Default 'Volta o cursor com o padrão
        End Try
    End Sub
    Private Sub UpdateSaldoAtual(ByVal DiaAtual As Date, ByVal SaldoAtual As Decimal)
        ' Only the row of DiaAtual gets the balance.
        Dim comandoSQL As String = "UPDATE "
        comandoSQL += strSaldoVersao
        comandoSQL += " SET  DiaSaldoAtual=parDiaSaldoAtual, SaldoAtual=parSaldoAtual WHERE DiaSaldoAtual=parDia"

        Dim cmdW2 As New OleDbCommand(comandoSQL, myConexao)  'Objeto Update Command para o adaptador

        cmdW2.Parameters.Add("parDiaSaldoAtual", OleDbType.Date).Value = DiaAtual
        ' 1 is the "no balance" marker, so it is written as null. A real balance of exactly 1 is
        ' written as null too.
        If SaldoAtual = 1 Then
            cmdW2.Parameters.Add("parSaldoAtual", OleDbType.Double).Value = DBNull.Value
        Else
            cmdW2.Parameters.Add("parSaldoAtual", OleDbType.Double).Value = SaldoAtual
        End If
        cmdW2.Parameters.Add("parDia", OleDbType.Date).Value = DiaAtual

        Try
            myConexao.Open()          'queremos gravar no ACCESS
            Dim intRegistosAfetados As Integer
            intRegistosAfetados = cmdW2.ExecuteNonQuery   'intRegistroAfetados recebe o número de registros inclusos no ACCESS²
            If intRegistosAfetados <= 0 Then
            Else
            End If
        Catch ex As Exception
            MsgBox("ERRO - Saldo NÃO foi atualizado." & vbNewLine & "O sistema retornou: -UpdateSaldoAtual- " & ex.Message, MsgBoxStyle.Information, "ERRO no banco de dados...")
        Finally
            myConexao.Close()
            Cursor.Current = System.Windows.Forms.Cursors.Default 'Volta o cursor com o padrão
        End Try
    End Sub

    ''' <summary>
    ''' Sets the access password kept in autor.dll; the next start asks for it. A password other
    ''' than the master one must be given first.
    ''' </summary>
    Private Sub mnuSenha_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSenha.Click, tstSegurança.Click
        Dim strSenhaAtual As String = LerSenha_DLL()
        If strSenhaAtual <> String.Empty And strSenhaAtual <> strSenhaMaster Then
            Dim frmSenha As New frmSenhaCheck
            frmSenha.ShowDialog()
            frmSenha.Dispose()
            If Convert.ToInt32(arrSenha.GetValue(1)) <> 1 Then Exit Sub
        End If

        Dim strNovaSenha, strConfirmar As String
        Using frmNova As New frmSenhaNova
            If frmNova.ShowDialog() <> DialogResult.OK Then Exit Sub
            strNovaSenha = frmNova.txtSenha.Text
            strConfirmar = frmNova.txtConfirmar.Text
        End Using
        If strNovaSenha <> strConfirmar Then
            MsgBox("As senhas digitadas não conferem.", MsgBoxStyle.Information, "Senha inválida...")
            Exit Sub
        End If
        If Not CriticarSenha(strNovaSenha) Then Exit Sub

        If CriarArquivoSenha_DLL(strNovaSenha) Then
            MsgBox("Senha de acesso gravada com sucesso!" & vbCrLf & _
                   "A nova senha será pedida ao iniciar o programa.", MsgBoxStyle.Information, "Senha de acesso...")
        Else
            MsgBox("ATENÇÃO: Operação NÃO realizada!!", MsgBoxStyle.Critical, "ERRO...")
        End If
    End Sub

    Private Sub mnuObterSerial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuObterSerial.Click
        If versaoClient Then
            frmShare2_client.ShowDialog()
        Else
            frmShare2.ShowDialog()
        End If
    End Sub

    Private Sub mnuEntrarSerial_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEntrarSerial.Click
        frmEntrarSerial.ShowDialog()
    End Sub

    ''' <summary>
    ''' Copies flivro.fdb to Backup/FLIVRO_yyyy_MM_dd.FDB, with "(n)" added when that name is taken.
    ''' </summary>
    Private Sub mnuCopiarBD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCopiarBD.Click, tstBackup.Click
        salvarES = SalvarESeditada()
        If salvarES Then Exit Sub

        Dim pathBackup As String = Application.StartupPath & "/Backup"
        Dim strArquivo As String
        Try
            System.IO.Directory.CreateDirectory(pathBackup)
            strArquivo = pathBackup & "/" & CriarNomeBackup("flivro.fdb") & ".FDB"
            System.IO.File.Copy(Application.StartupPath & "/flivro.fdb", strArquivo)
        Catch ex As Exception
            MsgBox("ATENÇÃO: Operação NÃO realizada!!" + vbCrLf + "O sistema retornou: -CopiarBD- " + ex.Message, MsgBoxStyle.Critical, "ERRO...")
            Exit Sub
        End Try
        MsgBox("Cópia de segurança criada:" & vbCrLf & strArquivo, MsgBoxStyle.Information, "Backup...")
    End Sub

    ''' <summary>
    ''' Copies a chosen backup over flivro.fdb, then ends the program, which must be started again.
    ''' Also reached when the start found no database.
    ''' </summary>
    Private Sub mnuRestaurarBD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRestaurarBD.Click
        Dim dlgBackup As New OpenFileDialog
        dlgBackup.Title = "Restaurar Banco de Dados..."
        dlgBackup.InitialDirectory = Application.StartupPath & "/Backup"
        dlgBackup.Filter = "Cópia do banco de dados (*.FDB)|*.FDB;*.fdb"
        If dlgBackup.ShowDialog() <> DialogResult.OK Then Exit Sub

        Dim retorno As MsgBoxResult
        retorno = MsgBox("O banco de dados atual será substituído pela cópia:" & vbCrLf & dlgBackup.FileName & vbCrLf & _
                         "Continua...??", MsgBoxStyle.Question + MsgBoxStyle.OkCancel, "Restaurar Banco de Dados...")
        If retorno = MsgBoxResult.Cancel Then Exit Sub

        Try
            System.IO.File.Copy(dlgBackup.FileName, Application.StartupPath & "/flivro.fdb", True)
        Catch ex As Exception
            MsgBox("ATENÇÃO: Operação NÃO realizada!!" + vbCrLf + "O sistema retornou: -RestaurarBD- " + ex.Message, MsgBoxStyle.Critical, "ERRO...")
            Exit Sub
        End Try
        MsgBox("Banco de dados restaurado." & vbCrLf & "Reinicie o aplicativo.", MsgBoxStyle.Information, "Reiniciar...")
        End
    End Sub
End Class
