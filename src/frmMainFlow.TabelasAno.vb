' Per-year cash book storage for the main form: it creates and drops the per-year Livro,
' EntradaSaida and Saldo tables, writes balance rows, formats amounts for the grid and clears a
' year's book. Most methods build one OleDb command on the shared myConexao, then open the
' connection, execute and close it in Finally, so each call leaves the connection closed for the
' next one. The current clearing handler deletes through the Firebird connection myConexaoF
' instead. The balance writers store a value of exactly 1 as null. Table names end in the year, so
' the strSaldoVersao and strEntradaSaidaVersao fields decide which year's tables a command
' touches.
Option Compare Text

Imports System.Globalization
Imports System.IO
Imports System.Data.OleDb
Imports FirebirdSql.Data.FirebirdClient
Imports System.Data.OleDb.OleDbCommand
Imports GarvaTix.ModuloLivro
Imports GarvaTix.ConvertToBytes
Imports GarvaTix.ConvertFromBytes
Imports GarvaTix.frmSaldoAnterior


Partial Public Class frmMainFlow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Overwrites the balance columns of every row in the table named by strSaldoVersao, because
    ''' the UPDATE has no WHERE clause. InsertUnicaLinha_tableSaldo leaves such a table holding a
    ''' single row.
    ''' </summary>
    Private Sub UpdateSaldoAnteriorAtual(ByVal DiaAnte As Date, ByVal SaldoAnte As Decimal, ByVal DiaAtual As Date, ByVal SaldoAtual As Decimal)
        Dim intRowsAff As Integer
        Dim comando As String
        comando = "UPDATE "
        comando &= strSaldoVersao
        comando &= " SET DiaSaldoAnterior=parDiaSaldoSanterior, SaldoAnterior=parSaldoAnterior, DiaSaldoAtual=parDiaSaldoAtual, SaldoAtual=parSaldoAtual"
        Dim myCmd As New OleDbCommand(comando, myConexao)
        ' OleDb binds parameters by position, not by name, so these four Add calls must stay in
        ' the same order as the placeholders in the SET clause.
        myCmd.Parameters.Add("parDiaSaldoAnterior", OleDbType.Date).Value = DiaAnte

        ' A balance of exactly 1 is written as null. For example, SaldoAnte = 1 stores null and
        ' 1.5 stores 1.5. SaldoAtual below follows the same rule.
        If SaldoAnte = 1 Then
            myCmd.Parameters.Add("parSaldoAnterior", OleDbType.Double).Value = DBNull.Value
        Else
            myCmd.Parameters.Add("parSaldoAnterior", OleDbType.Double).Value = SaldoAnte
        End If


        myCmd.Parameters.Add("parDiaSaldoAtual", OleDbType.Date).Value = DiaAtual

        If SaldoAtual = 1 Then
            myCmd.Parameters.Add("parSaldoAtual", OleDbType.Double).Value = DBNull.Value
        Else
            myCmd.Parameters.Add("parSaldoAtual", OleDbType.Double).Value = SaldoAtual
        End If

        ' A failure is shown to the user; the row count is not acted on.
        Try
            myConexao.Open()
            intRowsAff = myCmd.ExecuteNonQuery()
            If intRowsAff <= 0 Then
            End If
        Catch ex As Exception
            MsgBox("ERRO - Saldos NÃO foram atualizados." & vbNewLine & "O sistema retornou: " & ex.Message, MsgBoxStyle.Information, "ERRO no banco de dados...")
            Exit Sub
        Finally
            myConexao.Close()
            ' Runs on success and on failure, so the wait cursor set by a caller never stays on
            ' screen.
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Deletes every Saldo row whose DiaSaldo falls in the given year, using Access DatePart with
    ''' 'yyyy'. For example, 2015 removes all rows dated in 2015. An error ends the method without a
    ''' message, and InsertSaldo_tableSaldo goes on to its insert anyway.
    ''' </summary>
    Private Sub DeleteSaldoAnterior(ByVal anoDelete As Integer)

        Dim intRowsAff As Integer
        Dim comando As String
        comando = "Delete   FROM Saldo WHERE DatePart('yyyy',[DiaSaldo])=parAno"
        Dim myCmd As New OleDbCommand(comando, myConexao)
        myCmd.Parameters.Add("parAno", OleDbType.Integer).Value = anoDelete
        Try
            myConexao.Open()
            intRowsAff = myCmd.ExecuteNonQuery()

        Catch ex As Exception
            Exit Sub
        Finally
            myConexao.Close()
        End Try
    End Sub

    Private Sub MostrarMesComUltimoMovimento()
        'mostrar o mes com último lançamento, 
        'OU, se não houver movimento, mostrar o mês inicial no grid Livro

        Dim arrResult As Array
        Dim dia As Date
        Dim mesUM As Integer
        Dim anoUM As Integer
        ' The code reads index 4 of the returned array as the month of the last movement and index
        ' 5 as its year, and treats 0 in either one as no movement.
        arrResult = GetDiaMovimentoInicialFinal()
        mesUM = CInt(arrResult.GetValue(4))
        anoUM = CInt(arrResult.GetValue(5))
        If mesUM = 0 Or anoUM = 0 Then
            ' The fallback reads the date in column 1 of the first row of dSetLivro. That table
            ' must hold at least one row at this point, or Rows(0) throws.
            dia = CDate(dSetLivro.Tables(0).Rows(0).Item(1))
            mesUM = dia.Month
            anoUM = dia.Year
        End If
        ' Stores the choice in the shared mesSelecionado and anoSelecionado fields before drawing,
        ' so other handlers work on the month being shown.
        mesSelecionado = mesUM
        anoSelecionado = anoUM
        MostrarMesGridLivro(mesSelecionado, anoSelecionado)
    End Sub

    ''' <summary>
    ''' Replaces the whole content of the named table with one row: it deletes all rows first, then
    ''' inserts. A failed delete is ignored and the insert still runs. A failed insert returns
    ''' without a message and can leave the table empty.
    ''' </summary>
    Private Sub InsertUnicaLinha_tableSaldo(ByVal saldoVersao As String, ByVal diaSAnterior As Date, ByVal sAnterior As Decimal, ByVal diaSAtual As Date, ByVal sAtual As Decimal)
        Dim strComando As String
        Dim intRowsAff As Integer
        Dim Comando As String
        Dim myCommand As OleDbCommand

        Comando = "Delete   FROM " & saldoVersao
        myCommand = New OleDbCommand(Comando, myConexao)
        Try
            myConexao.Open()
            intRowsAff = myCommand.ExecuteNonQuery()
        Catch ex As Exception
        Finally
            myConexao.Close()
        End Try


        strComando = "INSERT INTO " & saldoVersao & " (DiaSaldoAnterior, SaldoAnterior, DiaSaldoAtual, SaldoAtual ) VALUES (parDiaSaldoAnterior, parSaldoAnterior, parDiaSaldoAtual, parSaldoAtual)"
        Dim myCmd As New OleDbCommand(strComando, myConexao)

        ' Same positional parameter order and 1-as-null rule as UpdateSaldoAnteriorAtual.
        myCmd.Parameters.Add("parDiaSaldoAnterior", OleDbType.Date).Value = diaSAnterior
        If sAnterior = 1 Then
            myCmd.Parameters.Add("parSaldoAnterior", OleDbType.Double, 25).Value = DBNull.Value
        Else
            myCmd.Parameters.Add("parSaldoAnterior", OleDbType.Double).Value = sAnterior
        End If
        myCmd.Parameters.Add("parDiaSaldoAtual", OleDbType.Date).Value = diaSAtual
        If sAtual = 1 Then
            myCmd.Parameters.Add("parSaldoAtual", OleDbType.Double).Value = DBNull.Value
        Else
            myCmd.Parameters.Add("parSaldoAtual", OleDbType.Double).Value = sAtual
        End If

        Try
            myConexao.Open()
            intRowsAff = myCmd.ExecuteNonQuery()
            If intRowsAff <> 1 Then
            End If
        Catch ex As Exception
            Exit Sub
        Finally
            myConexao.Close()
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Removes the Saldo record for the year, if it exists, before inserting a new one, so there is
    ''' at most one row per year. If the insert fails after the delete, the year has no Saldo row
    ''' and the user is told.
    ''' </summary>
    Private Sub InsertSaldo_tableSaldo(ByVal diaI As Date, ByVal SaldoI As Decimal)
        'deleta o registro de saldo do ano, se existir, antes de inserir um novo
        Dim ano As Integer
        ano = diaI.Year
        DeleteSaldoAnterior(ano)

        Dim strComando As String
        Dim intRowsAff As Integer

        ' This targets the Saldo table with its DiaSaldo and Saldo columns, and SaldoI is stored
        ' exactly as given, with no 1-as-null rule.
        strComando = "INSERT INTO Saldo ( DiaSaldo, Saldo ) VALUES (parDiaSaldo, parSaldo)"
        Dim myCmd As New OleDbCommand(strComando, myConexao)
        myCmd.Parameters.Add("parDiaSaldo", OleDbType.Date).Value = diaI
        myCmd.Parameters.Add("parSaldo", OleDbType.Double, 25).Value = SaldoI

        Try
            myConexao.Open()
            intRowsAff = myCmd.ExecuteNonQuery()
            If intRowsAff <> 1 Then
            End If
        Catch ex As Exception
            MsgBox("ERRO - Saldo do ano NÃO foi gravado." & vbNewLine & "O sistema retornou: " & ex.Message, MsgBoxStyle.Information, "ERRO no banco de dados...")
            Exit Sub
        Finally
            myConexao.Close()
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Formata valores para exibição em moeda local
    ''' </summary>
    Public Function MostraMoeda(ByVal valor As Double) As String
        ' A zero amount shows as a blank cell instead of 0,00.
        If valor = 0 Then
            Return ""
        End If
        ' Passing False ignores the user's regional overrides, so every machine shows the same
        ' format. A new CultureInfo also has a writable NumberFormat, which is why the currency
        ' symbol can be cleared. For example, 1234.5 shows its digits as 1.234,50.
        Dim nfi As NumberFormatInfo = New CultureInfo("pt-BR", False).NumberFormat
        nfi.CurrencySymbol = ""
        Dim srtValor As String = valor.ToString("C", nfi)

        Return srtValor
    End Function

    ''' <summary>
    ''' Formata valores para exibição em moeda local nas colunas de "entradas" e "saídas"
    ''' </summary>
    ''' <param name="valor">Valor a ser formatado</param>
    ''' <param name="es">true para moeda, false para vazio</param>
    ''' <returns>Valor em string ou vazio</returns>
    Public Function MostraEntrada(ByVal valor As Double, ByVal es As Boolean) As String
        ' Unlike MostraMoeda, a zero amount here formats as 0,00 when es is True. Only es decides
        ' between blank and amount.
        If es Then
            Dim nfi As NumberFormatInfo = New CultureInfo("pt-BR", False).NumberFormat
            nfi.CurrencySymbol = ""
            Dim srtValor As String = valor.ToString("C", nfi)

            Return srtValor
        Else
            Return ""
        End If
    End Function

    ''' <summary>
    ''' apaga a tabela Saldo contida no banco de dados
    ''' </summary>
    ''' <param name="AnoDoLivro">Ano selecionado para exclusão</param>
    ''' <returns>True ou false</returns>
    ''' <remarks>Utiliza a variável myConexao</remarks>
    Private Function ApagarTableSaldo(ByVal AnoDoLivro As Integer) As Boolean
        Dim strComando As String
        Dim comando As String
        Dim vResul As Integer
        Dim tableSaldo As String
        tableSaldo = CStr(AnoDoLivro)

        ' The table name is Saldo followed by the year, so 2015 drops Saldo2015 together with all
        ' its rows. Nothing here asks for confirmation.
        strComando = "DROP TABLE Saldo" & tableSaldo

        Dim myCmd As New OleDbCommand(strComando, myConexao)

        Try
            myConexao.Open()
            vResul = myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro ao acessar o Banco de dados. Operação abortada!" & vbCrLf & ex.ToString, MsgBoxStyle.Information, "Sem acesso...")
            ' The Finally block still closes the connection after this Return.
            Return False
        Finally
            myConexao.Close()
        End Try

        Return True
    End Function

    ''' <summary>
    ''' apaga a tabela Saída-Entrada contida no banco de dados
    ''' </summary>
    ''' <param name="AnoDoLivro">Ano selecionado para exclusão</param>
    ''' <returns>True ou false</returns>
    ''' <remarks>Utiliza a variável myConexao</remarks>
    Private Function ApagarTableEntradaSaida(ByVal AnoDoLivro As Integer) As Boolean
        Dim strComando As String
        Dim comando As String
        Dim vResul As Integer
        Dim tableSaidaEntrada As String
        tableSaidaEntrada = CStr(AnoDoLivro)

        ' For example, 2015 drops EntradaSaida2015. A failure shows the full exception text and
        ' returns False.
        strComando = "DROP TABLE EntradaSaida" & tableSaidaEntrada

        Dim myCmd As New OleDbCommand(strComando, myConexao)
        Try
            myConexao.Open()
            vResul = myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro ao acessar o Banco de dados. Operação abortada!" & vbCrLf & ex.ToString, MsgBoxStyle.Information, "Sem acesso...")
            Return False
        Finally
            myConexao.Close()
        End Try
        Return True
    End Function

    ''' <summary>
    ''' apaga a tabela Livro contida no banco de dados
    ''' </summary>
    ''' <param name="AnoDoLivro">Ano selecionado para exclusão</param>
    ''' <returns>True ou false</returns>
    ''' <remarks>Utiliza a variável myConexao</remarks>
    Private Function ApagarTableLivro(ByVal AnoDoLivro As Integer) As Boolean
        Dim strComando As String
        Dim tableLivro As String
        tableLivro = CStr(AnoDoLivro)

        strComando = "DROP TABLE "
        ' For example, 2015 gives "DROP TABLE Livro2015".
        strComando &= "Livro" & tableLivro

        Dim myCmd As New OleDbCommand(strComando, myConexao)
        Dim vResul As Integer
        Try
            myConexao.Open()
            vResul = myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Erro ao acessar o Banco de dados. Operação abortada!" & vbCrLf & ex.ToString, MsgBoxStyle.Information, "Sem acesso...")
            Return False
        Finally
            myConexao.Close()
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Cria as tabelas Livro, EntradaSaida e Saldo
    ''' </summary>
    ''' <param name="ano">ano a ser acrescentado ao final dos nomes das tabelas</param>
    ''' <returns>true ou false</returns>
    Private Function CriarTabelas(ByVal ano As Integer) As Boolean
        ' Creates Livro<ano>, EntradaSaida<ano> and Saldo<ano> in three separate Try blocks, each
        ' opening and closing myConexao. When one fails, the later ones are not attempted and the
        ' earlier ones stay in place. For example, a failure on EntradaSaida2015 leaves Livro2015
        ' in the database and returns False.
        Dim Comando As String
        Dim myTableSaldo As String
        Dim myTableLivro As String
        Dim myTableEntradaSaida As String
        Dim myCmd As OleDbCommand

        ' myTableSaldo first holds only the year text, used as the suffix for all three names. It
        ' is reassigned to the full Saldo table name in the third block.
        myTableSaldo = CStr(ano)
        Comando = String.Empty
        myTableLivro = "Livro" & myTableSaldo
        Try
            myConexao.Open()
            'tabela Livro
            Comando = "CREATE TABLE "
            Comando &= myTableLivro
            ' IdLivro is an autonumber primary key. Historico holds at most 25 characters.
            Comando &= "  ([IdLivro] INTEGER IDENTITY, [Dia] DATE, [Historico] CHAR(25), [Entrada] CURRENCY, [Saida] CURRENCY, [Saldo] CURRENCY, CONSTRAINT [PrimKey_Nome] PRIMARY KEY ([IdLivro]))"
            myCmd = New OleDbCommand(Comando, myConexao)
            myCmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Operação abortada!" & vbCrLf & ex.ToString, MsgBoxStyle.Information, "Erro no banco de dados...")
            Return False
        Finally
            myConexao.Close()
        End Try

        Try
            Dim Command As OleDbCommand
            Comando = String.Empty
            myTableEntradaSaida = "EntradaSaida" & myTableSaldo
            myConexao.Open()
            'tabela EntradaSaida
            Comando = "CREATE TABLE "
            Comando &= myTableEntradaSaida
            ' IdLivro is a plain INTEGER column here, with no constraint tying it to the Livro
            ' table.
            Comando &= "  ([IdES] INTEGER IDENTITY, [IdLivro] INTEGER, [Historico] CHAR(25), [HistoricoComplementar] CHAR(255),[ValorES] CURRENCY, [ES] YESNO, CONSTRAINT [PrimKey_Nome] PRIMARY KEY ([IdES]))"
            Command = New OleDbCommand(Comando, myConexao)
            Command.ExecuteNonQuery()

        Catch ex As Exception
            MsgBox("Operação abortada!" & vbCrLf & ex.ToString, MsgBoxStyle.Information, "Erro no banco de dados...")
            Return False
        Finally
            myConexao.Close()
        End Try

        Try
            Dim myCommand As OleDbCommand
            Comando = String.Empty
            'tabela Saldo
            myTableSaldo = "Saldo" & myTableSaldo
            myConexao.Open()
            Comando = "CREATE TABLE "
            Comando &= myTableSaldo
            ' These columns are the ones written by UpdateSaldoAnteriorAtual and
            ' InsertUnicaLinha_tableSaldo.
            Comando &= "  ([IdSaldo] INTEGER IDENTITY, [DiaSaldoAnterior] DATE, [SaldoAnterior] CURRENCY,[DiaSaldoAtual] DATE, [SaldoAtual] CURRENCY,  CONSTRAINT [PrimKey_Nome] PRIMARY KEY ([IdSaldo]))"
            myCommand = New OleDbCommand(Comando, myConexao)
            myCommand.ExecuteNonQuery()

            Return True
        Catch ex As Exception
            MsgBox("Operação abortada!" & vbCrLf & ex.ToString, MsgBoxStyle.Information, "Erro no banco de dados...")
            Return False
        Finally
            myConexao.Close()
        End Try
    End Function

    Private Sub mnuLimparLivro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuLimparLivro.Click
        Dim conP As String = Application.StartupPath
        conP &= "/flivro.fdb"
        Dim FlivroDB As New FileInfo(conP)

        ' The handler requires flivro.fdb in the application folder. If the file is missing, it
        ' stops before asking anything.
        If Not FlivroDB.Exists Then
            MsgBox("Banco de dados inexistente ou corrompido." & vbCrLf & _
                   "Use o menu Cópia de Segurança/Restaurar Banco de Dados para recuperar sua base de dados." & vbCrLf & _
                   "Mais informações na Ajuda.", MsgBoxStyle.Critical, "ERRO...")
            Exit Sub
        End If

        Dim mRes As MsgBoxResult
        Dim decSaldoAnterior As Decimal
        Dim dteDiaSaldoAnterior As Date
        Dim anoDelete As Integer

        ' DefaultButton2 makes Cancel the default button, so pressing Enter aborts the operation.
        mRes = MsgBox("Todos os registros do LivroCaixa -do Ano selecionado- serão apagados." & vbCrLf & _
                      "Antes de continuar, faça um backup de seus dados." & vbCrLf & " " & vbCrLf & _
                      "Clique -Cancelar- para abortar a operação.", MsgBoxStyle.OkCancel + _
                      MsgBoxStyle.Critical + _
                      MsgBoxStyle.DefaultButton2, "Limpar LivroCaixa...")
        If mRes = MsgBoxResult.Cancel Then
            Exit Sub
        End If

        ' GetSaldoDaTabelaSaldoAnterior fills dSetSaldoAnterior for the selected year. When it
        ' returns False, nothing is deleted.
        Dim bRes As Boolean = GetSaldoDaTabelaSaldoAnterior(anoSelecionado)
        If bRes = False Then
            Exit Sub
        End If

        ' Column 2 of the first row is read as the previous balance and column 1 as its day. Both
        ' are shown in frmLimparLivro before the user decides.
        decSaldoAnterior = CDec(dSetSaldoAnterior.Tables(0).Rows(0).Item(2))
        frmLimparLivro.txtSaldoAnterior.Text = Format(decSaldoAnterior, "###,###,##0.00")

        dteDiaSaldoAnterior = CDate(dSetSaldoAnterior.Tables(0).Rows(0).Item(1))

        frmLimparLivro.txtDiaSaldoAnterior.Text = Format(dteDiaSaldoAnterior, "dd/MM/yyyy")

        frmLimparLivro.lblAno.Text = CStr(anoSelecionado)
        frmLimparLivro.ShowDialog()
        ' Clearing continues only when the shared limparLivro field is True after the modal dialog
        ' closes.
        If limparLivro = False Then
            Exit Sub
        End If
        ' Characters 5 to 8 of the Saldo table name give the year. For example, "Saldo2015" gives
        ' 2015. The grid is reloaded for this year, not for anoSelecionado.
        anoDelete = CInt(strSaldoVersao.Substring(5, 4))

        Cursor = Cursors.WaitCursor
        'Excluir da EntradaSaida
        Dim cmdDelete As New FbCommand("DELETE FROM " & strEntradaSaidaVersao, myConexaoF)
        Try
            myConexaoF.Open()
            cmdDelete.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Negado acesso ao banco de dados. O sistema retornou: " & vbCrLf & ex.Message, _
                   MsgBoxStyle.Information, "ERRO...")
            Cursor = Cursors.Default
            Exit Sub
        Finally
            myConexaoF.Close()
        End Try

        ' Every Saldo row keeps its day: SaldoAtual (column 2) becomes null and Historico (column
        ' 3) empty. SaldoAnterior is not touched.
        If dSetSaldo.Tables.Count > 0 Then
            dSetSaldo.Tables.Clear()
        End If
        ' Reloads the Saldo rows from the database, so the blanking starts from stored data rather
        ' than from an older dataset.
        Preencher_dSetSaldo(strSaldoVersao)
        For i As Integer = 0 To dSetSaldo.Tables(0).Rows.Count - 1
            dSetSaldo.Tables(0).Rows(i).Item(2) = DBNull.Value
            dSetSaldo.Tables(0).Rows(i).Item(3) = ""
        Next
        ' Writes the blanked rows back to the database.
        UpdateSaldo_com_dSetSaldo()

        ' Shows January of the cleared year.
        MostrarMesGridLivro(1, anoDelete)
        MsgBox("Todos os registros do Livro Caixa foram apagados.", MsgBoxStyle.Information, "Livro Caixa limpo...")
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' This method has no Handles clause, so this declaration does not connect it to any menu
    ''' event.
    ''' </summary>
    Private Sub mnuLimparLivro_ClickOLD(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim idEntradaSaida As Integer
        Dim quant As Integer
        Dim mRes As MsgBoxResult
        Dim conPath As String
        Dim Flivro As FileInfo
        Dim myCmdLivro As OleDbCommand
        Dim strComando As String
        Dim vResul As Integer

        'Só pode ser limpo o livro quando selecionado o mês "AA"
        If strSaldoVersao.Substring(5, 4) = "AA" Then
        Else
            mnuLimparLivro.Enabled = False
            Exit Sub
        End If

        conPath = Application.StartupPath
        ' This variant checks for LivroCaixaME.accdb in the application folder and works through
        ' OleDb.
        conPath &= "\LivroCaixaME.accdb"
        Flivro = New FileInfo(conPath)

        If Not Flivro.Exists Then
            MsgBox("Banco de dados inexistente ou corrompido." & vbCrLf & _
                   "Use o menu Cópia de Segurança/Restaurar Banco de Dados para recuperar sua base de dados." & vbCrLf & _
                   "Mais informações na Ajuda.", MsgBoxStyle.Critical, "ERRO...")
            Exit Sub
        End If
        frmLimparLivro.txtDiaSaldoAnterior.Text = Format(dteDiaAnterior, "dd/MM/yyyy")
        frmLimparLivro.txtSaldoAnterior.Text = Format(decSaldoAnterior, "###,###,##0.00")
        frmLimparLivro.ShowDialog()

        ' Continues only when the shared refazerSaldos field is True after frmLimparLivro closes.
        If refazerSaldos = False Then
            Exit Sub
        End If
        Dim resSenha As String
        ' When VerificarSenhaExiste returns one particular value, the password dialog is skipped.
        ' Otherwise frmSenhaCheck runs, and the method continues only when element 1 of the shared
        ' arrSenha is 1.
        resSenha = VerificarSenhaExiste()

        If resSenha = "<MASTER_PASSWORD>" Then
        Else
            Dim frmSenha As New frmSenhaCheck
            frmSenha.ShowDialog()
            frmSenha.Dispose()
            Dim Ok As Integer
            Dim ano As Integer
            Dim mes As Integer
            ano = CInt(arrSenha.GetValue(0))
            Ok = CInt(arrSenha.GetValue(1))
            mes = CInt(arrSenha.GetValue(2))
            If Ok <> 1 Then
                Exit Sub
            End If
        End If

        'Excluir da entradaSaida
        strComando = "Delete   FROM " & strEntradaSaidaVersao
        myCmdLivro = New OleDbCommand(strComando, myConexao)
        Try
            myConexao.Open()
            vResul = myCmdLivro.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Negado acesso ao banco de dados. O sistema retornou: " & vbCrLf & ex.Message, _
                   MsgBoxStyle.Information, "ERRO...")
            Exit Sub
        Finally
            myConexao.Close()
        End Try

        If dSetSaldo.Tables.Count > 0 Then
            dSetSaldo.Tables.Clear()
        End If
        ' Fills dSetSaldo as table "saldo" through objAdaptador. If this fails, the EntradaSaida
        ' rows have already been deleted and the balances stay untouched.
        Try
            myConexao.Open()
            strComando = "SELECT * FROM "
            strComando &= strSaldoVersao

            Dim myCmd As New OleDbCommand(strComando, myConexao)
            objAdaptador.SelectCommand = myCmd
            objAdaptador.Fill(dSetSaldo, "saldo")
        Catch ex As Exception
            MsgBox("ERRO ao acessar banco de dados." & vbCrLf & "O sistema retornou: " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "ERRO...")
            Exit Sub
        Finally
            myConexao.Close()
        End Try

        'Processo de 'ZerarDados'
        Dim intMax As Integer
        Dim myCampo As Integer

        ' Same blanking as the current handler: every row keeps its day, column 2 becomes null and
        ' column 3 becomes empty.
        intMax = dSetSaldo.Tables(0).Rows.Count
        For i As Integer = 0 To intMax - 1
            dSetSaldo.Tables(0).Rows(i).Item(2) = DBNull.Value
            dSetSaldo.Tables(0).Rows(i).Item(3) = ""
        Next

        UpdateSaldo_com_dSetSaldo()

        'Recarregar Table Livro com movimento 1 do ano corrente
        Dim ano1 As Integer

        ' The year again comes from characters 5 to 8 of strSaldoVersao, and month 1 of that year
        ' is shown.
        ano1 = CInt(strSaldoVersao.Substring(5, 4))

        MostrarMesGridLivro(1, ano1)

        MsgBox("Todos os registros do Livro Caixa foram apagados.", MsgBoxStyle.Information, "Livro Caixa limpo...")
    End Sub

End Class
