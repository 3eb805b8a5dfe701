' Lets the user clear one line's entries and exits, recalculate the balances of a year, list the
' yearly balance tables in the Firebird database, find the newest year that has movement, add a
' new year and switch between years. The form fields strLivroVersao, strSaldoVersao,
' strEntradaSaidaVersao and strSaldoAnteriorVersao name the open year's tables, and arrLivroVersao
' holds the year table names in ascending order, so its last item is the newest year. Changes to
' data follow one order: change the rows, run RecalcularTodosSaldos, write with
' UpdateSaldo_com_dSetSaldo, then redraw with MostrarMesGridLivro while cliqueGridLivro is False.
' Option Compare Text makes string comparisons and Like ignore case, so a name such as "SALDO2024"
' still matches "Saldo####".
Option Compare Text

Imports FirebirdSql.Data.FirebirdClient
Imports System.Data.OleDb
Imports System.IO


Partial Public Class frmMainFlow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for confirmation, then a password, and returns True only when both pass. It then flags
    ''' every row of the first table of dSetEntrada and dSetSaida as deleted in memory. Nothing here
    ''' writes to the database.
    ''' </summary>
    Private Function ZerarLinha() As Boolean
        Dim frmSenha As frmSenhaCheck
        Dim indiceCmd As Integer
        Dim i As Integer
        Dim w As Integer
        Dim senhaUsuario As Integer
        Dim permissao As Integer
        Dim diaEscolhido As DateTime
        Dim retorno As MsgBoxResult

        retorno = MsgBox("As entradas e saídas do dia selecionado serão zeradas." + vbCrLf + _
                         "Continua...??", MsgBoxStyle.Information + MsgBoxStyle.OkCancel, "Zerar entradas e saídas...")
        ' Cancel returns False before the password dialog is shown, so no rows are touched.
        If (retorno = MsgBoxResult.Cancel) Then Return False

        frmSenha = New frmSenhaCheck
        frmSenha.ShowDialog()

        ' arrSenha is read only after frmSenhaCheck closes. Index 1 is the permission, and any
        ' value other than 1 returns False with both datasets unchanged.
        senhaUsuario = Convert.ToInt32(arrSenha.GetValue(0))
        permissao = Convert.ToInt32(arrSenha.GetValue(1))
        w = Convert.ToInt32(arrSenha.GetValue(2))
        If permissao <> 1 Then Return False

        Dim intMaxEntrada As Integer
        Dim contador As Integer

        ' Both the table count and the row count are checked, so a dataset that was never filled
        ' or is empty is skipped without error. The row count is taken once, before the loop
        ' starts.
        If dSetEntrada.Tables.Count > 0 Then
            If dSetEntrada.Tables(0).Rows.Count > 0 Then
                intMaxEntrada = dSetEntrada.Tables(0).Rows.Count
                For contador = 0 To intMaxEntrada - 1
                    dSetEntrada.Tables(0).Rows(contador).Delete()
                Next
            End If
        End If

        Dim intMaxSaida As Integer

        ' The exit rows are handled the same way as the entry rows above.
        If dSetSaida.Tables.Count > 0 Then
            If dSetSaida.Tables(0).Rows.Count > 0 Then
                intMaxSaida = dSetSaida.Tables(0).Rows.Count
                For contadorSaida = 0 To intMaxSaida - 1
                    dSetSaida.Tables(0).Rows(contadorSaida).Delete()
                Next
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Clears the selected line by deleting its entries and exits, recalculating and saving every
    ''' balance, and then redrawing the month. On the way it also clears the entry and exit panel
    ''' and selects the same line again.
    ''' </summary>
    Private Sub btnZerarLinha_Click(sender As System.Object, e As System.EventArgs) Handles btnZerarLinha.Click
        Dim temMovimento As Boolean
        Dim retorno As MsgBoxResult

        ' A negative intIdLivro means no line is selected. mnuRefazer_Click sets it to -1, and in
        ' that case the button only disables itself.
        If intIdLivro < 0 Then
            btnZerarLinha.Enabled = False
        Else
            temMovimento = False

            ' temMovimento is True when at least one of the two datasets has a row. When neither
            ' has a row there is nothing to delete, so the button is disabled.
            If dSetEntrada.Tables.Count > 0 Then
                If dSetEntrada.Tables(0).Rows.Count > 0 Then temMovimento = True
            End If

            If dSetSaida.Tables.Count > 0 Then
                If dSetSaida.Tables(0).Rows.Count > 0 Then temMovimento = True
            End If

            If Not temMovimento Then
                btnZerarLinha.Enabled = False
            Else
                ' DefaultButton2 makes No the default button, so pressing Enter does not delete
                ' anything.
                retorno = MsgBox("As Entradas e Saídas da linha selecionada serão excluídas." + vbCrLf + _
                                 "Continua com a exclusão??", MsgBoxStyle.Information + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, "Excluir entradas e saídas...")
                If retorno = MsgBoxResult.No Then Exit Sub

                Cursor = Cursors.WaitCursor
                ' The rows are deleted before the balances are recalculated, so the recalculation
                ' sees the line without its movement. If RecalcularTodosSaldos returns False, the
                ' handler exits with the deletion already done and nothing saved or redrawn.
                ExcluirES_from_EntradaSaida(intIdLivro)
                If RecalcularTodosSaldos() = False Then
                    Cursor = Cursors.Default
                    Exit Sub
                End If

                ' The wait cursor is set again before each step, so it stays visible even if a
                ' called method has put the default cursor back.
                Cursor = Cursors.WaitCursor
                UpdateSaldo_com_dSetSaldo()

                ' cliqueGridLivro is False only while MostrarMesGridLivro refills the grid for the
                ' current month and year. mnuRefazer_Click brackets the same call in the same way.
                cliqueGridLivro = False
                MostrarMesGridLivro(mesSelecionado, anoSelecionado)
                cliqueGridLivro = True

                Cursor = Cursors.WaitCursor
                LimparInterfaceEntradaSaida()

                Cursor = Cursors.WaitCursor
                ' The cleared line is selected again so the user stays on it. The button is
                ' disabled because the line now has no movement.
                SelecionarLinhaGridLivro(intIdLivro)
                btnZerarLinha.Enabled = False

                Cursor = Cursors.WaitCursor
                MsgBox("Entradas e saídas excluídas. Livro Caixa atualizado!", MsgBoxStyle.Information, "Linha excluída com sucesso!")
                Cursor = Cursors.Default
            End If
        End If

    End Sub

    ''' <summary>
    ''' This handler has no Handles clause. It turns the final day from GetDiaMovimentoInicialFinal
    ''' (indexes 3, 4 and 5) into a date and asks for confirmation and a password. It then deletes
    ''' the line's rows through OleDb and blanks the matching day's entry and exit in dSetLivro.
    ''' </summary>
    Private Sub btnZerarLinha_ClickOLD(sender As System.Object, e As System.EventArgs)
        Dim dia As DateTime
        Dim parametros As Array
        parametros = GetDiaMovimentoInicialFinal()
        Dim diaFinal As Integer
        Dim mes As Integer
        Dim anoFinal As Integer
        diaFinal = Convert.ToInt32(parametros.GetValue(3))
        mes = Convert.ToInt32(parametros.GetValue(4))
        anoFinal = Convert.ToInt32(parametros.GetValue(5))
        Dim strData As String
        ' Example: day 5, month 3 and year 2020 give "5/3/2020". DateTime.Parse reads this with
        ' the current culture, so the order of day and month follows that culture. Text that does
        ' not parse disables the button and stops the handler.
        strData = diaFinal & "/" & mes & "/" & anoFinal
        Dim dataSelecionada As DateTime
        Dim i As Integer
        Dim w As Integer
        Dim senhaUsuario As Integer
        Dim permissao As Integer
        Dim diaEscolhido As DateTime
        Dim retorno As MsgBoxResult
        Dim saldo As Decimal
        Dim saldoAnterior As Decimal
        Dim linhaGLTemp As Integer

        Try
            dataSelecionada = DateTime.Parse(strData)
        Catch ex As Exception
            btnZerarLinha.Enabled = False
            Return
        End Try

        retorno = MsgBox("As entradas e saídas da linha selecionada serão zeradas." + vbCrLf + _
                         "Continua??", MsgBoxStyle.Information + MsgBoxStyle.OkCancel, "Zerar entradas e saídas...")
        If retorno = MsgBoxResult.Cancel Then Exit Sub

        Dim frmSenha As frmSenhaCheck
        Dim indiceCmd As Integer

        frmSenha = New frmSenhaCheck
        frmSenha.ShowDialog()

        senhaUsuario = Convert.ToInt32(arrSenha.GetValue(0))
        permissao = Convert.ToInt32(arrSenha.GetValue(1))
        w = Convert.ToInt32(arrSenha.GetValue(2))
        ' Any permission other than 1 stops the handler before the delete runs.
        If permissao <> 1 Then Exit Sub

        Dim strSACom As String
        strSACom = "Delete    FROM entradasaida WHERE IdLivro=parIdLivro"

        Dim sqlcmd As New OleDbCommand(strSACom, myConexao)

        Dim cParam As OleDbParameter
        cParam = sqlcmd.Parameters.Add("parIdLivro", OleDbType.Integer)
        cParam.Value = intIdLivro

        ' Errors from the delete are swallowed, and the connection is always closed in Finally.
        ' The in-memory step below runs whether or not the delete succeeded.
        Try
            myConexao.Open()
            indiceCmd = sqlcmd.ExecuteNonQuery()
        Catch ea As Exception

        Finally
            myConexao.Close()
        End Try

        Dim intMaxPainel As Integer
        Dim intMaxGrid As Integer
        Dim intMaxDs As Integer

        saldo = 0
        saldoAnterior = 0
        Dim diferenca As Decimal

        ' Finds the row of dSetLivro whose column 1 date equals diaSelGridLivro. Column 3 is the
        ' entry, column 4 is the exit and column 5 is the balance. Example: a balance of 100, an
        ' entry of 30 and an exit of 10 give diferenca 20 and saldo 80. A value that cannot be
        ' converted shows a message, disables the button and returns.
        intMaxDs = dSetLivro.Tables(0).Rows.Count

        For intMaxPainel = 0 To intMaxDs - 1
            dia = Convert.ToDateTime(dSetLivro.Tables(0).Rows(intMaxPainel)(1))
            If dia = diaSelGridLivro Then
                linhaGLTemp = intMaxPainel
                Try
                    saldoAnterior = Convert.ToDecimal(dSetLivro.Tables(0).Rows(intMaxPainel)(5))

                    Dim valorEntrada, valorSaida As Decimal
                    valorEntrada = Convert.ToDecimal(dSetLivro.Tables(0).Rows(intMaxPainel)(3))
                    valorSaida = Convert.ToDecimal(dSetLivro.Tables(0).Rows(intMaxPainel)(4))
                    'bateu as entradas e saídas da tabela Principal. Colocar zero nelas no Painel

                    diferenca = valorEntrada - valorSaida
                    saldo = saldoAnterior - diferenca
                    ' The entry and exit cells become DBNull, not zero.
                    dSetLivro.Tables(0).Rows(intMaxPainel)(3) = DBNull.Value
                    dSetLivro.Tables(0).Rows(intMaxPainel)(4) = DBNull.Value

                Catch eErrAjuste As Exception
                    MsgBox("Erro inesperado na operação ZerarLinha.", MsgBoxStyle.Information, "Operação abortada...")
                    btnZerarLinha.Enabled = False
                    Return
                End Try
                Exit For
            End If
        Next

        ' When the loop stopped on a match, dia holds that row's date. If that date is also the
        ' final day of movement, the row's balance is cleared as well.
        If dataSelecionada = dia Then
            dSetLivro.Tables(0).Rows(intMaxPainel)(5) = DBNull.Value
        End If

        If dataSelecionada <> dia Then

        End If

    End Sub

    ''' <summary>
    ''' Checks that flivro.fdb exists in the application folder, then loads the previous balance for
    ''' January 1 of the open year into frmRefazerSaldos. Only when that dialog sets refazerSaldos
    ''' to True does it save that balance, recalculate every balance, write them and redraw the
    ''' month. Any step that returns False stops the chain with the default cursor.
    ''' </summary>
    Private Sub mnuRefazer_Click(sender As Object, e As EventArgs) Handles mnuRefazer.Click
        'Botão Menu RefazerSaldos

        'Verifica antes se banco existe
        Dim strDirBase As String
        Dim oConnStr As String
        Dim fiCaminho As FileInfo
        Dim ok As Boolean
        Dim conectou As Boolean

        strDirBase = Application.StartupPath
        strDirBase = strDirBase + "/flivro.fdb"
        fiCaminho = New FileInfo(strDirBase)
        ' Only the file's existence is checked here. A file that is present but damaged is not
        ' detected at this point.
        If fiCaminho.Exists = False Then
            MsgBox("Banco de dados inexistente ou corrompido." + vbCrLf + _
                   "Use o menu Cópia de Segurança/Restaurar Banco de dados ou..." + vbCrLf + _
                   "Veja no menu Ajuda como recuperar sua base de dados.", MsgBoxStyle.Critical, "ERRO...")
            Exit Sub
        End If


        Dim anoFoco As String
        ' "Saldo" has five characters, so Substring(5, 4) takes the year. For example, "Saldo2024"
        ' gives "2024". A name shorter than nine characters throws, and Convert.ToInt32 throws on
        ' a year that is not numeric, so the handler stops before any dialog opens.
        anoFoco = strSaldoVersao.Substring(5, 4)
        Dim iAnoFoco As Integer
        iAnoFoco = Convert.ToInt32(anoFoco)

        Dim dataInicialTexto As String
        dataInicialTexto = "01/01/" + anoFoco

        ok = GetSaldoAnterior(dataInicialTexto)
        ' When no previous balance is found, only a hint is shown. The dialog still opens with
        ' whatever dteDiaAnterior and decSaldoAnterior hold at that moment.
        If ok = False Then
            MsgBox("Entre com a data e o valor do saldo anterior.", MsgBoxStyle.Information, "Saldo anterior não encontrado...")
        End If

        frmRefazerSaldos.txtDia.Text = Format$(dteDiaAnterior, "dd/MM/yyyy")
        ' The format string groups thousands and keeps two decimals using the current culture's
        ' separators. Under a Brazilian culture, 1234.5 shows as "1.234,50".
        frmRefazerSaldos.txtSaldoAnterior.Text = Format$(decSaldoAnterior, "###,###,##0.00")
        frmRefazerSaldos.lblAno.Text = anoFoco

        ' The flag is reset before the dialog opens so that only the dialog can set it to True. It
        ' is reset again after a True so that the next run also starts at False.
        refazerSaldos = False
        frmRefazerSaldos.ShowDialog()

        If refazerSaldos = True Then
            refazerSaldos = False
        Else
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor
        ' Stores the day and balance held in dteDiaAnterior and decSaldoAnterior after the dialog
        ' closes. A False result ends the handler before any recalculation.
        conectou = UpdateOrCreateSaldoAnterior(dteDiaAnterior, decSaldoAnterior)
        If conectou = False Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor
        ok = RecalcularTodosSaldos()
        If ok = False Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        Cursor = Cursors.WaitCursor
        UpdateSaldo_com_dSetSaldo()

        Cursor = Cursors.WaitCursor
        cliqueGridLivro = False
        MostrarMesGridLivro(mesSelecionado, anoSelecionado)
        cliqueGridLivro = True

        LimparInterfaceEntradaSaida()
        ' With intIdLivro at -1, a later click on btnZerarLinha disables the button instead of
        ' deleting anything.
        intIdLivro = -1

        MsgBox("Livro recalculado com sucesso!")

        Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Loads the previous year's entry and exit table into dSetESAnterior under the name
    ''' "InOutAnterior" through OleDb. The year comes from strLivroVersao minus one: "Saldo2024"
    ''' gives "EntradaSaida2023". Any failure, including a name that cannot be parsed, shows a
    ''' message and returns False, and the connection is closed in every case.
    ''' </summary>
    Private Function PreencherDSetESAnterior() As Boolean

        ' Old tables are dropped first so that Fill builds a fresh table instead of adding rows to
        ' the previous load.
        If dSetESAnterior.Tables.Count > 0 Then dSetESAnterior.Tables.Clear()

        Try

            myConexao.Open()

            Dim strCom As String = String.Empty
            Dim strVersao As String
            Dim intVersao As Integer
            Dim strEntradaSaidaAnterior As String

            strVersao = strLivroVersao.Substring(5, 4)
            intVersao = Int32.Parse(strVersao)
            intVersao -= 1
            strEntradaSaidaAnterior = "EntradaSaida" & Convert.ToString(intVersao)

            strCom = "SELECT * FROM " + strEntradaSaidaAnterior
            strCom = strCom + " ORDER BY IdLivro"

            Dim sqlCommand As New OleDbCommand(strCom, myConexao)

            objAdaptador.SelectCommand = sqlCommand
            objAdaptador.Fill(dSetESAnterior, "InOutAnterior")

        Catch ex As Exception
            MsgBox("LivroCaixa parece estar com problemas. Veja na Ajuda como recuperar sua base de dados." + vbCrLf + ex.Message, MsgBoxStyle.Information, "Erro na base de dados...")
            Return False
        Finally
            myConexao.Close()
        End Try
        Return True

    End Function

    ''' <summary>
    ''' Fills dSetES as "InOut" from the open year's entry and exit table through Firebird, ordered
    ''' by IdSaldo. Errors are swallowed, so after a failure dSetES is simply left empty.
    ''' </summary>
    Private Sub PreencherDSetES_mudadoParaModulo()
        If dSetES.Tables.Count > 0 Then dSetES.Tables.Clear()

        Try

            myConexaoF.Open()

            Dim strCom As String = String.Empty

            strCom = "SELECT * FROM " + strEntradaSaidaVersao
            strCom = strCom + " ORDER BY IdSaldo"

            Dim sqlCommand As New FbCommand(strCom, myConexaoF)

            objAdaptadorF.SelectCommand = sqlCommand
            objAdaptadorF.Fill(dSetES, "InOut")

        Catch ex As Exception


        Finally
            myConexaoF.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Does the same load through OleDb, ordered by IdLivro, and shows the exception text when the
    ''' load fails.
    ''' </summary>
    Private Sub PreencherDSetES_OLD()
        If dSetES.Tables.Count > 0 Then dSetES.Tables.Clear()

        Try

            myConexao.Open()

            Dim strCom As String = String.Empty

            strCom = "SELECT * FROM " + strEntradaSaidaVersao
            strCom = strCom + " ORDER BY IdLivro"

            Dim sqlCommand As New OleDbCommand(strCom, myConexao)

            objAdaptador.SelectCommand = sqlCommand
            objAdaptador.Fill(dSetES, "InOut")

        Catch ex As Exception
            MsgBox(ex.Message)

        Finally
            myConexao.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Returns the names of the Firebird tables that match "Saldo####", sorted. Restriction index 3
    ''' limits the schema query by table type, and column 2 of the result is the table name. Each #
    ''' matches exactly one digit, so "Saldo2024" is kept and "SaldoAnterior2024" is not. Because
    ''' every matching name has the same length, sorting puts the years in ascending order. If the
    ''' schema read fails, an empty list comes back with no message.
    ''' </summary>
    Public Function GetTablesSaldo() As ArrayList

        Dim arrTabelas As New ArrayList
        Dim dTable As DataTable = Nothing

        arrTabelas.Clear()

        Try
            myConexaoF.Open()

            Dim arrRestricoes(3) As String
            arrRestricoes(3) = "Table"
            dTable = myConexaoF.GetSchema("Tables", arrRestricoes)

        Catch ex As Exception
            Return arrTabelas
        Finally
            myConexaoF.Close()
        End Try

        Dim strTabela As String
        Dim i As Integer
        Dim intMaxRows As Integer

        intMaxRows = dTable.Rows.Count - 1
        For i = 0 To intMaxRows
            strTabela = dTable.Rows(i).Item(2).ToString
            If strTabela Like "Saldo####" Then
                arrTabelas.Add(strTabela)
            End If
        Next

        arrTabelas.Sort()
        Return arrTabelas

    End Function

    ''' <summary>
    ''' Builds the same sorted "Saldo####" list as GetTablesSaldo, except that a schema failure
    ''' shows its message before returning an empty list. mnuIncluirAno_Click reloads arrLivroVersao
    ''' from here.
    ''' </summary>
    Public Function GetTablesLivro() As ArrayList
        Dim dTable As DataTable = Nothing
        Dim arrTabelas As New ArrayList

        arrTabelas.Clear()

        Try
            myConexaoF.Open()

            Dim arrRestricoes(3) As String
            arrRestricoes(3) = "Table"

            dTable = myConexaoF.GetSchema("Tables", arrRestricoes)

        Catch ex As Exception
            MsgBox(ex.Message)
            Return arrTabelas
        Finally
            myConexaoF.Close()
        End Try

        Dim nomeTabelas As String
        Dim i As Integer
        Dim intMaxRows As Integer

        intMaxRows = dTable.Rows.Count - 1
        For i = 0 To intMaxRows
            nomeTabelas = dTable.Rows(i).Item(2).ToString
            If nomeTabelas Like "Saldo####" Then
                arrTabelas.Add(nomeTabelas)
            End If
        Next

        arrTabelas.Sort()
        Return arrTabelas

    End Function

    ''' <summary>
    ''' Runs the same schema scan over the OleDb connection and keeps names that match "Livro####"
    ''' instead.
    ''' </summary>
    Public Function GetTablesLivroOLD() As ArrayList
        Dim dTable As DataTable = Nothing
        Dim arrTabelas As New ArrayList

        arrTabelas.Clear()

        Try
            myConexao.Open()

            Dim arrRestricoes(3) As String
            arrRestricoes(3) = "Table"

            dTable = myConexao.GetSchema("Tables", arrRestricoes)

        Catch ex As Exception
            Return arrTabelas
        Finally
            myConexao.Close()
        End Try

        Dim nomeTabelas As String
        Dim i As Integer
        Dim intMaxRows As Integer

        intMaxRows = dTable.Rows.Count - 1
        For i = 0 To intMaxRows
            nomeTabelas = dTable.Rows(i).Item(2).ToString
            If nomeTabelas Like "Livro####" Then
                arrTabelas.Add(nomeTabelas)
            End If
        Next

        arrTabelas.Sort()
        Return arrTabelas

    End Function

    ''' <summary>
    ''' Walks arrLivroVersao from the newest year to the oldest and returns the first name whose
    ''' EntradaSaida table has any row. Example: for [Saldo2022, Saldo2023, Saldo2024], where 2024
    ''' is empty and 2023 has rows, it returns "Saldo2023". It returns "erro" when no year has rows,
    ''' and also on the first query error, without trying older years. Reading arrLivroVersao(0)
    ''' throws if the list is empty.
    ''' </summary>
    Private Function GetLivroMaisRecenteComSaldo() As String

        Dim strLivroTemp As String
        Dim strEntradasaidaTemp As String

        Dim i As Integer
        Dim qtde As Integer
        Dim dSetLivroTemp As New DataSet

        strLivroTemp = arrLivroVersao(0).ToString

        qtde = arrLivroVersao.Count()

        For i = qtde - 1 To 0 Step -1
            If dSetLivroTemp.Tables.Count > 0 Then dSetLivroTemp.Tables.Clear()

            strLivroTemp = arrLivroVersao(i).ToString
            ' The year is taken from characters 5 to 8 of the Saldo table name, so "Saldo2023"
            ' queries "EntradaSaida2023".
            strEntradasaidaTemp = "EntradaSaida" + strLivroTemp.Substring(5, 4)

            Try
                myConexaoF.Open()

                Dim strCom As String = String.Empty

                strCom = "SELECT FIRST 1 IdSaldo FROM " + strEntradasaidaTemp
                strCom = strCom + " ORDER BY IdSaldo DESC"

                Dim sqlCommand As New FbCommand(strCom, myConexaoF)

                objAdaptadorF.SelectCommand = sqlCommand
                objAdaptadorF.Fill(dSetLivroTemp, "idSaldo")


            Catch ex As Exception
                MsgBox("Banco de dados com problemas." & vbCrLf + ex.Message, _
                       MsgBoxStyle.Critical, "ERRO ao acessar banco de dados")
                Return "erro"
            Finally
                myConexaoF.Close()
            End Try

            If dSetLivroTemp.Tables.Count > 0 Then
                If dSetLivroTemp.Tables(0).Rows.Count > 0 Then
                    Return strLivroTemp
                End If
            End If

        Next

        Return "erro"

    End Function

    ''' <summary>
    ''' Searches each year's Livro table, newest first, for a row with an entry or exit above zero,
    ''' and returns that table's name or "erro".
    ''' </summary>
    Private Function GetLivroMaisRecenteComSaldoOLD() As String

        Dim strLivroTemp As String
        Dim strSaldoTemp As String

        Dim i As Integer
        Dim qtde As Integer
        Dim dSetLivroTemp As New DataSet

        qtde = arrLivroVersao.Count()

        For i = qtde - 1 To 0 Step -1
            strLivroTemp = arrLivroVersao(i).ToString
            If dSetLivroTemp.Tables.Count > 0 Then dSetLivroTemp.Tables.Clear()

            Try
                myConexao.Open()

                Dim strCom As String = String.Empty

                strCom = "SELECT * FROM " + strLivroTemp
                strCom += " WHERE entrada>0 OR saida>0 ORDER BY Dia"

                Dim sqlCommand As New OleDbCommand(strCom, myConexao)

                objAdaptador.SelectCommand = sqlCommand
                objAdaptador.Fill(dSetLivroTemp, "LY")


            Catch ex As Exception
                MsgBox("ERRO ao acessar banco de dados." & vbCrLf + ex.Message, MsgBoxStyle.Critical, "ERRO...")
                Return "erro"
            Finally
                myConexao.Close()
            End Try

            If dSetLivroTemp.Tables.Count > 0 Then
                If dSetLivroTemp.Tables(0).Rows.Count > 0 Then
                    Return strLivroTemp
                Else
                    Continue For
                End If
            Else
                Continue For
            End If
        Next

        Return "erro"

    End Function

    ''' <summary>
    ''' Returns the highest IdSaldo of the newest year whose EntradaSaida table has rows. As a side
    ''' effect, it points the four table-name fields at each year it tries, so on success they name
    ''' that year. An IdSaldo below zero does not return; the loop moves on to an older year. A
    ''' query error returns -1 with the fields naming the year that failed.
    ''' </summary>
    Public Function GetLivroYYYYMaisRecenteComSaldo() As Integer

        Dim strLivroTemp As String
        Dim strEntradasaidaTemp As String
        Dim strSaldoTemp As String
        Dim i As Integer
        Dim qtde As Integer
        Dim dSetLivroTemp As New DataSet
        Dim idSaldo As Integer

        strLivroTemp = arrLivroVersao(0).ToString
        qtde = arrLivroVersao.Count()

        For i = qtde - 1 To 0 Step -1
            If dSetLivroTemp.Tables.Count > 0 Then dSetLivroTemp.Tables.Clear()
            strLivroVersao = arrLivroVersao(i).ToString()
            ' strSaldoVersao receives the Saldo name itself, as strLivroVersao does. Only the
            ' EntradaSaida and SaldoAnterior names are rebuilt from the year.
            strSaldoVersao = arrLivroVersao(i).ToString()
            strEntradaSaidaVersao = "EntradaSaida" + strLivroVersao.Substring(5, 4)
            strSaldoAnteriorVersao = "SaldoAnterior" + strLivroVersao.Substring(5, 4)

            Try
                myConexaoF.Open()

                Dim strCom As String = String.Empty
                strCom = "SELECT First(1) IdSaldo FROM " + strEntradaSaidaVersao
                strCom = strCom + " ORDER BY IdSaldo DESC"

                Dim sqlCommand As New FbCommand(strCom, myConexaoF)

                objAdaptadorF.SelectCommand = sqlCommand
                objAdaptadorF.Fill(dSetLivroTemp, "idSaldo")


            Catch ex As Exception
                MsgBox("Banco de dados com problemas." & vbCrLf + ex.Message, MsgBoxStyle.Critical, "ERRO ao acessar banco de dados")
                Return -1
            Finally
                myConexaoF.Close()
            End Try

            If dSetLivroTemp.Tables.Count > 0 Then
                If dSetLivroTemp.Tables(0).Rows.Count > 0 Then
                    idSaldo = Convert.ToInt32(dSetLivroTemp.Tables(0).Rows(0)(0))
                    If idSaldo >= 0 Then
                        Return idSaldo
                    End If
                Else
                    Continue For
                End If
            Else
                Continue For
            End If
        Next

        ' When no year has rows, the fields are reset to the oldest year in the list,
        ' arrLivroVersao(0), and -1 is returned.
        strLivroVersao = "Saldo" + strLivroTemp.Substring(5, 4)
        strSaldoVersao = "Saldo" + strLivroTemp.Substring(5, 4)
        strEntradaSaidaVersao = "EntradaSaida" + strLivroTemp.Substring(5, 4)
        strSaldoAnteriorVersao = "SaldoAnterior" + strLivroTemp.Substring(5, 4)

        Return -1

    End Function

    ''' <summary>
    ''' Leaves strLivroVersao, strEntradaSaidaVersao and strSaldoVersao on the newest Livro year
    ''' that has movement. Query errors are ignored, so if no year has movement the fields end on
    ''' the oldest year tried.
    ''' </summary>
    Private Sub GetLivroYYYYMaisRecenteComSaldoOLD()

        Dim strLivroTemp As String
        Dim strSaldoTemp As String
        Dim i As Integer
        Dim qtde As Integer
        Dim dSetLivroTemp As New DataSet

        qtde = arrLivroVersao.Count()

        For i = qtde - 1 To 0 Step -1
            strLivroVersao = arrLivroVersao(i).ToString()
            strEntradaSaidaVersao = "EntradaSaida" + strLivroVersao.Substring(5, 4)
            strSaldoVersao = "Saldo" + strLivroVersao.Substring(5, 4)

            Try
                myConexao.Open()

                Dim strCom As String = String.Empty
                strCom = "SELECT * FROM " & strLivroVersao
                strCom += " WHERE entrada>0 OR saida>0 ORDER BY Dia"

                Dim sqlCommand As New OleDbCommand(strCom, myConexao)
                objAdaptador.SelectCommand = sqlCommand
                objAdaptador.Fill(dSetLivroTemp, "LY")

            Catch ex As Exception
                'Pode ser que a tabela não exista. Tudo bem.Loopear mais....
            Finally
                myConexao.Close()
            End Try

            If dSetLivroTemp.Tables.Count > 0 Then
                If dSetLivroTemp.Tables(0).Rows.Count > 0 Then
                    Exit Sub
                End If
                dSetLivroTemp.Tables.Clear()
            Else
                Continue For
            End If
        Next

    End Sub


    ''' <summary>
    ''' Adds the year that follows the newest book, then shows January of the new year. It stops
    ''' early when SalvarESeditada returns True, when ValidaIncluirAno refuses, or when the dialog
    ''' is not confirmed with OK.
    ''' </summary>
    Private Sub mnuIncluirAno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIncluirAno.Click
        salvarES = SalvarESeditada()
        If salvarES Then Exit Sub

        If Not ValidaIncluirAno() Then Exit Sub
        If frmIncluirAno.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub

        ' The new year follows the newest book, the last entry of arrLivroVersao. The table names
        ' change only now, so a refusal or Cancel leaves the open book as it was.
        Dim strAnoUltimo As String = arrLivroVersao(arrLivroVersao.Count - 1).ToString.Substring(5, 4)
        strLivroVersao = "Saldo" & strAnoUltimo
        strSaldoVersao = "Saldo" & strAnoUltimo
        strEntradaSaidaVersao = "EntradaSaida" & strAnoUltimo
        strSaldoAnteriorVersao = "SaldoAnterior" & strAnoUltimo

        ' Example: if the newest table is "Saldo2024", intAnoNovo is 2025 and the previous balance
        ' is looked up for "01/01/2025".
        Dim intAnoNovo As Integer = CInt(strAnoUltimo) + 1
        ' dteDiaAnterior and decSaldoAnterior become the newest book's last balance, which
        ' IncluirAnoFiscal writes into the new SaldoAnterior table.
        GetSaldoAnterior_para_mnuIncluirAno("01/01/" & intAnoNovo)

        Cursor = Cursors.WaitCursor
        ' IncluirAnoFiscal names the tables after anoAincluir and fills the days of its argument.
        anoAincluir = intAnoNovo
        ' If IncluirAnoFiscal fails, the table-name fields still point at the newest existing year
        ' set above.
        If Not IncluirAnoFiscal(intAnoNovo) Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        ' The list is reloaded so that it includes the new year's table. Because it is sorted, the
        ' new year becomes the last entry.
        arrLivroVersao = GetTablesLivro()
        UpdateMultiLivro()
        ' Opening another book is enabled only when there are at least two years to choose
        ' between.
        If arrLivroVersao.Count > 1 Then mnuAbrirLivro.Enabled = True

        mesSelecionado = 1
        anoSelecionado = intAnoNovo
        MostrarMesGridLivro(mesSelecionado, anoSelecionado)
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' cmbAno is a pick list: Delete (KeyDown) and typed characters (KeyPress) put no text in.
    ''' </summary>
    Private Sub cmbAno_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmbAno.KeyDown
        ' Backspace is not a KeyDown case here; it arrives as a character and is swallowed in
        ' cmbAno_KeyPress.
        If e.KeyCode = Keys.Delete Then e.Handled = True
    End Sub

    Private Sub cmbAno_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbAno.KeyPress
        ' Every character is swallowed, including Backspace, so a year can only be picked from the
        ' list.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' A year chosen opens that book in January, as mnuAbrirMultiLivro does. Nothing happens while
    ''' the form loads or while the choice is put back from code.
    ''' </summary>
    Private Sub cmbAno_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbAno.SelectedIndexChanged
        ' This handler sets formLoading itself while it puts the previous year back, so that reset
        ' does not run the handler again.
        If formLoading Then Exit Sub

        Dim strAno As String = Convert.ToString(cmbAno.SelectedItem)
        ' Only an item of exactly four digits is acted on. A blank item or any other text is
        ' ignored.
        If Not strAno Like "####" Then Exit Sub

        ' With pending edits kept (NÃO Sair), the previous year is chosen again.
        salvarES = SalvarESeditada()
        If salvarES Then
            btnAtualizarLC.Enabled = True
            formLoading = True
            ' IndexOf looks up the year as text. If anoSelecionado is not in the list, the result
            ' is -1 and the selection is cleared.
            cmbAno.SelectedIndex = cmbAno.Items.IndexOf(CStr(anoSelecionado))
            formLoading = False
            Exit Sub
        End If

        ' The same "Saldo" name is used for both strLivroVersao and strSaldoVersao, as in
        ' mnuIncluirAno_Click.
        strLivroVersao = "Saldo" & strAno
        strEntradaSaidaVersao = "EntradaSaida" & strAno
        strSaldoVersao = "Saldo" & strAno
        strSaldoAnteriorVersao = "SaldoAnterior" & strAno
        mesSelecionado = 1
        anoSelecionado = CInt(strAno)
        MostrarMesGridLivro(mesSelecionado, anoSelecionado)
    End Sub

End Class
