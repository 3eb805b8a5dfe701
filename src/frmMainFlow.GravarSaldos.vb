' Handles switching between yearly cash books, saving edits to a book's history text, and
' recomputing and storing the daily balances for the open year. Picking a book parses its
' four-digit year and resets the shared version names (Saldo, EntradaSaida and SaldoAnterior plus
' the year). Every SQL command here builds its table name from those names, so they must be set
' before any save runs. Balances are rebuilt in dSetSaldo from the day's rows in dSetES and then
' written back through the shared Firebird adapter. Option Compare Text makes the Like patterns
' and string equality tests below case-insensitive.
Option Compare Text

Imports System.Data
Imports System.Data.OleDb
Imports FirebirdSql.Data.FirebirdClient
Imports System.Data.SqlClient
Imports Microsoft.Reporting.WinForms

Partial Public Class frmMainFlow
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs when a year book is picked. If more than one book is listed and either the entry or the
    ''' exit dataset has pending edits, the save prompt is shown. When saveMsg comes back True, the
    ''' combo is rolled back to indexAnoMultiLivro and nothing reloads. Otherwise the name is
    ''' parsed: "LivroCaixa2021" gives Substring(10,4) = "2021", which sets Saldo2021,
    ''' EntradaSaida2021 and SaldoAnterior2021 and shows January of 2021.
    ''' </summary>
    Private Sub mnuAbrirMultiLivro_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbrirMultiLivro.SelectedIndexChanged
        mnuAbrirLivro.HideDropDown()
        Dim intCount As Integer = Me.mnuAbrirMultiLivro.Items.Count
        If intCount > 1 Then
            Dim boolItemExiste As Boolean = VerificarESeditada(dSetEntrada)
            If boolItemExiste = False Then
                boolItemExiste = VerificarESeditada(dSetSaida)
            End If
            If boolItemExiste = True Then
                frmMsgSaveLivro.ShowDialog()
                If saveMsg = True Then
                    Me.btnAtualizarLC.Enabled = True
                    Me.mnuAbrirMultiLivro.SelectedIndex = indexAnoMultiLivro
                    Return
                Else

                End If
            End If
        End If

        ' Stored before parsing so that a later rollback through the save prompt can restore this
        ' selection.
        indexAnoMultiLivro = Me.mnuAbrirMultiLivro.SelectedIndex '   Pegar qual livro está selecionado na combo para fazer sua cópia.

        Dim strLivroEntrada As String = Convert.ToString(mnuAbrirMultiLivro.SelectedItem)
        ' Each # matches one digit, so only names ending in exactly four digits pass. Any other
        ' item returns here and leaves the current version names untouched.
        If strLivroEntrada Like "LivroCaixa####" Then
        Else
            Return
        End If
        ' ######  separar ano do nome historico 
        strLivroEntrada = strLivroEntrada.Substring(10, 4)
        Try
            intAnoLivro = Int32.Parse(strLivroEntrada)
        Catch ex As Exception
            Return
        End Try
        ' strLivroVersao is also set to the Saldo name. Code that takes Substring(5,4) of it still
        ' gets the year, because "Saldo" is five characters long.
        strLivroVersao = "Saldo" & intAnoLivro
        strEntradaSaidaVersao = "EntradaSaida" & intAnoLivro
        strSaldoVersao = "Saldo" & intAnoLivro
        strSaldoAnteriorVersao = "SaldoAnterior" & intAnoLivro
        ' mesSelecionado and anoSelecionado are shared with the rest of the form, so they are set
        ' before the grid is redrawn for month 1.
        mesSelecionado = 1
        anoSelecionado = intAnoLivro
        MostrarMesGridLivro(mesSelecionado, anoSelecionado)
        mnuLivro.HideDropDown()
    End Sub
    ''' <summary>
    ''' Follows the same save-prompt and rollback flow for names like "Livro2021", with the year at
    ''' Substring(5,4). It also enables mnuRefazer when the last listed book is chosen. It loads the
    ''' whole book table into dSetLivro before showing January and stops silently if that load
    ''' fails.
    ''' </summary>
    Private Sub mnuAbrirMultiLivro_SelectedIndexChangedOLD(ByVal sender As System.Object, ByVal e As System.EventArgs)
        mnuAbrirLivro.HideDropDown()
        Dim intCount As Integer = Me.mnuAbrirMultiLivro.Items.Count
        If intCount > 1 Then
            Dim boolItemExiste As Boolean = VerificarESeditada(dSetEntrada)
            If boolItemExiste = False Then
                boolItemExiste = VerificarESeditada(dSetSaida)
            End If
            If boolItemExiste = True Then
                frmMsgSaveLivro.ShowDialog()
                If saveMsg = True Then
                    Me.btnAtualizarLC.Enabled = True
                    Me.mnuAbrirMultiLivro.SelectedIndex = indexAnoMultiLivro
                    Return
                Else

                End If
            End If
        End If

        indexAnoMultiLivro = Me.mnuAbrirMultiLivro.SelectedIndex '   Pegar qual livro está selecionado na combo para fazer sua cópia.

        Dim strLivroEntrada As String = Convert.ToString(mnuAbrirMultiLivro.SelectedItem)
        If strLivroEntrada Like "Livro####" Then
        Else
            Return
        End If

        ' SelectedIndex is zero-based, so with 3 items an index of 2 means the last book.
        If intCount = mnuAbrirMultiLivro.SelectedIndex + 1 Then
            Me.mnuRefazer.Enabled = True
        Else

        End If

        ' ######  separar ano do nome historico 
        strLivroEntrada = strLivroEntrada.Substring(5, 4)
        Try
            intAnoLivro = Int32.Parse(strLivroEntrada)
        Catch ex As Exception
            Return
        End Try

        strLivroVersao = "Livro" & intAnoLivro
        strEntradaSaidaVersao = "EntradaSaida" & intAnoLivro
        strSaldoVersao = "Saldo" & intAnoLivro

        Dim boolFill_dSetLivro As Boolean

        boolFill_dSetLivro = PreencherDSetLivro()
        If boolFill_dSetLivro = False Then
            Exit Sub
        End If
        mesSelecionado = 1
        anoSelecionado = intAnoLivro
        MostrarMesGridLivro(1, intAnoLivro)
        mnuLivro.HideDropDown()
        Exit Sub
    End Sub

    ''' <summary>
    ''' Treats the last entry in arrLivroVersao as the latest book and takes the four characters
    ''' after a five-character prefix as its year. The next year may be added only if it does not
    ''' exceed the current calendar year. For example, a last book of 2023 checked during 2024
    ''' allows 2024 and writes it to frmIncluirAno.lblAno. Checked during 2023, it shows a message,
    ''' disables the menu and returns False. The list must hold at least one entry, because the
    ''' index below is Count - 1.
    ''' </summary>
    Function ValidaIncluirAno() As Boolean

        Dim intArrCount As Integer = arrLivroVersao.Count - 1
        Dim strArrAnoLivro As String
        ' pegar o Ano do último livro caixa na base de dados
        strArrAnoLivro = arrLivroVersao(intArrCount).ToString
        strArrAnoLivro = strArrAnoLivro.Substring(5, 4)
        Dim intAnoLivro As Int32 = Int32.Parse(strArrAnoLivro)

        Dim intAnoLimite As Int32 = intAnoLivro + 1

        Dim intAnoCurrent As Integer = Now.Year

        ' o ano seguinte só pode ser incluído se não for maior que o ano corrente
        If intAnoLimite > intAnoCurrent Then
            MsgBox("Não é possível incluir o Ano Fiscal: " & intAnoLimite & ".", MsgBoxStyle.Information, "Incluir Ano...")
            Me.mnuIncluirAno.Enabled = False
            Return False

        End If

        '     string para exibição e impressão do Ano novo
        frmIncluirAno.lblAno.Text = Convert.ToString(intAnoLimite)
        Return True

    End Function

    Private Sub mnuAbrirLivro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbrirLivro.Click

    End Sub

    ''' <summary>
    ''' Compares the open book's year, taken from strLivroVersao, with the year of the last book in
    ''' arrLivroVersao. With three or more books it returns False only when the open year is two or
    ''' more behind. For example, with a last book of 2024, an open year of 2022 fails 2022 &lt;
    ''' 2023 and returns False, while 2023 returns True. With two or fewer books it returns True.
    ''' </summary>
    Private Function AnoCurrentUltimoPenultimo() As Boolean

        Dim intLivroUltimo As Integer
        Dim intLivroPenultimo As Integer
        Dim strArrUltimo As String
        Dim strArrPenultimo As String

        If arrLivroVersao.Count > 2 Then
            intLivroUltimo = arrLivroVersao.Count
            strArrUltimo = arrLivroVersao(intLivroUltimo - 1).ToString
            strArrUltimo = strArrUltimo.Substring(5, 4)
            intLivroUltimo = Int32.Parse(strArrUltimo)

            strArrPenultimo = strLivroVersao
            strArrPenultimo = strArrPenultimo.Substring(5, 4)
            intLivroPenultimo = Int32.Parse(strArrPenultimo)

            If intLivroPenultimo < (intLivroUltimo - 1) Then
                Return False
            Else
                Return True
            End If
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' Removes any existing tables so that Fill creates a fresh "livro" table instead of merging
    ''' into old rows. It then reads every row of the strLivroVersao table in Dia order through the
    ''' OleDb adapter. Any exception shows a message and returns False, and the Finally block closes
    ''' the connection on both paths.
    ''' </summary>
    Private Function PreencherDSetLivro() As Boolean
        If dSetLivro.Tables.Count > 0 Then
            dSetLivro.Tables.Clear()
        End If

        Try
            myConexao.Open()

            Dim strCmdSelectLivro As String = String.Empty
            strCmdSelectLivro = "SELECT * FROM "
            strCmdSelectLivro &= strLivroVersao
            strCmdSelectLivro &= " ORDER BY Dia"
            Dim comSelectLivro As New OleDbCommand(strCmdSelectLivro, myConexao)

            objAdaptador.SelectCommand = comSelectLivro

            ' Preenche o DataSet selecionando todas as linhas da tabela: LIVRO
            objAdaptador.Fill(dSetLivro, "livro")

        Catch ex As Exception
            MsgBox("Banco de dados com problemas. Veja na Ajuda como recuperar sua base dados." & vbNewLine & ex.Message, MsgBoxStyle.Critical, "ERRO ao acessar banco de dados")
            Return False

        Finally
            myConexao.Close()
        End Try
        Return True
    End Function


    Private Sub mnuSerialAtual_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSerialAtual.Click
        frmSerialAtual.Show()
    End Sub

    Private Sub txtHistoricoLivro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHistoricoLivro.Click

    End Sub

    ''' <summary>
    ''' HistoricoModificado is shared form state, so any keystroke in the history box marks the book
    ''' history as changed and enables the update button.
    ''' </summary>
    Private Sub txtHistoricoLivro_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHistoricoLivro.TextChanged
        HistoricoModificado = True
        Me.btnAtualizarLC.Enabled = True
    End Sub

    ''' <summary>
    ''' The grid cell is updated only when the UPDATE raised no exception. On failure the user is
    ''' told and the method returns.
    ''' </summary>
    Private Sub UpdateHistoricoDoLivro(ByVal IdLivroHist As Long, ByVal IndexGridLivro As Integer)
        ' Trimmed so that leading or trailing spaces are neither stored nor shown in the grid.
        Dim strHistoricoLivro As String = Trim(txtHistoricoLivro.Text)

        Dim strCmdLivro As String = "UPDATE "
        strCmdLivro &= strLivroVersao
        ' Only the values are parameters. The table name has to be concatenated in, so
        ' strLivroVersao must already hold the open year's table.
        strCmdLivro &= " SET historico=@Historico WHERE IdSaldo=@IdSaldo"

        Dim comUpdLivro As New FbCommand(strCmdLivro, myConexaoF)


        comUpdLivro.Parameters.Add("@Historico", FbDbType.VarChar, 25).Value = strHistoricoLivro
        ' The Long id is sent through an Integer parameter, so it must fit in 32 bits.
        comUpdLivro.Parameters.Add("@IdSaldo", FbDbType.Integer).Value = IdLivroHist

        Dim lngCmdUpdLivro As Long
        Try
            myConexaoF.Open()
            lngCmdUpdLivro = comUpdLivro.ExecuteNonQuery()
            ' A row count of zero is not treated as an error, so the grid cell below is still
            ' updated when no row had that IdSaldo.
            If lngCmdUpdLivro > 0 Then

            End If
        Catch ex As Exception
            MsgBox("Histórico do livro NÃO foi gravado." & vbNewLine & "O sistema retornou: " & ex.Message, MsgBoxStyle.Information, "ERRO no banco de dados...")
            Return
        Finally
            myConexaoF.Close()
            Cursor.Current = Cursors.Default
        End Try

        ' Writes the trimmed text into column 2 of the edited row, so the grid matches what was
        ' saved without a reload.
        Me.dGridLivro.Item(2, IndexGridLivro).Value = strHistoricoLivro
    End Sub

    Private Sub cmbHistoricoE_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbHistoricoE.SelectionChangeCommitted
        Me.btnSalvarE.Enabled = True
    End Sub

    ''' <summary>
    ''' Any edit to the entry history or amount re-enables the entry save button. The exit handlers
    ''' below do the same for the exit side.
    ''' </summary>
    Private Sub txtHistoricoEC_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles txtHistoricoEC.TextChanged, txtValorE.TextChanged
        Me.btnSalvarE.Enabled = True
    End Sub

    Private Sub cmbHistoricos_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbHistoricoS.SelectionChangeCommitted
        Me.btnSalvarS.Enabled = True
    End Sub

    Private Sub txtHistoricosC_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
                                            Handles txtHistoricoSC.TextChanged, txtValorS.TextChanged
        Me.btnSalvarS.Enabled = True
    End Sub

    ''' <summary>
    ''' Makes the year's SaldoAnterior table end up holding just the row inserted below. Table
    ''' existence is checked against the Firebird schema list, while the delete, create and insert
    ''' run on the OleDb connection. Each step that fails shows a message and returns False, and
    ''' later steps are skipped. An empty schema list, including one returned after a schema error,
    ''' takes the create branch.
    ''' </summary>
    Public Function UpdateOrCreateSaldoAnteriorAC(ByVal dia As Date, ByVal saldo As Decimal) As Boolean

#Region "Check Table Firebird existe name table SaldoAnterior###"
        Dim arrTabelasB As New ArrayList
        arrTabelasB.Clear()
        arrTabelasB = GetTablesSaldoAnterior()
        Dim boolTabelaExiste As Boolean = False
        Dim intCount As Integer = arrTabelasB.Count
        For i = 0 To intCount - 1
            Dim strTable As String = arrTabelasB(i).ToString
            ' Trim is applied because schema table names can come back space-padded. The
            ' comparison is case-insensitive because of Option Compare Text.
            If Trim(strTable) = strSaldoAnteriorVersao Then
                boolTabelaExiste = True
                Exit For
            End If
        Next

        If boolTabelaExiste = True Then
            ' The existing table is emptied rather than dropped, so only the new row remains after
            ' the insert.
            Dim strCmdDeleteTableSaldoAnterior As String = "Delete   FROM "
            strCmdDeleteTableSaldoAnterior &= strSaldoAnteriorVersao
            Dim comDelTableSaldoAnterior As New OleDbCommand(strCmdDeleteTableSaldoAnterior, myConexao)
            Dim qntRegDeletadosTableSaldoAnterior As Integer
            Try
                myConexao.Open()
                qntRegDeletadosTableSaldoAnterior = comDelTableSaldoAnterior.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Não é possível excluir o saldo anterior. Acesso negado ao banco de dados." & vbNewLine & ex.Message, MsgBoxStyle.Information, "Erro no banco de dados...")
                Return False
            Finally
                myConexao.Close()
            End Try
        Else
            Try
                Dim strCMDCreateTableSaldoAnterior As String = String.Empty
                myConexao.Open()
                strCMDCreateTableSaldoAnterior = "CREATE TABLE "
                strCMDCreateTableSaldoAnterior &= strSaldoAnteriorVersao
                ' The columns use Access-style syntax: bracketed names, IDENTITY for the auto id,
                ' and CURRENCY for the amount.
                strCMDCreateTableSaldoAnterior &= "  ([IdSaldoAnterior] INTEGER IDENTITY, [DiaSaldoAnterior] DATE, [SaldoAnterior] CURRENCY)"
                Dim objCmdCreateTableSaldoAnterior As OleDbCommand = New OleDbCommand(strCMDCreateTableSaldoAnterior, myConexao)
                objCmdCreateTableSaldoAnterior.ExecuteNonQuery()
            Catch ex As Exception
                MsgBox("Não é possível criar table SaldoAnterior. Acesso negado ao banco de dados." & vbNewLine & ex.ToString, MsgBoxStyle.Information, "Erro no banco de dados...")
                Return False
            Finally
                myConexao.Close()
            End Try
        End If
#End Region

#Region "INSERT new Saldo Anterior "

        Dim StrCMDInsertTableSaldoAnterior As String = "INSERT INTO "
        StrCMDInsertTableSaldoAnterior &= strSaldoAnteriorVersao
        ' OleDb binds parameters by position, not by name. The date parameter must therefore be
        ' added before the balance parameter to match the column list.
        StrCMDInsertTableSaldoAnterior &= " (DiaSaldoAnterior, SaldoAnterior ) VALUES (parDiaSaldoAnterior, parSaldoAnterior)"
        Dim comInsertTableSaldoAnterior As New OleDbCommand(StrCMDInsertTableSaldoAnterior, myConexao)

        Dim ParDateSaldoAnterior As New OleDb.OleDbParameter("parDiaSaldoAnterior", OleDbType.Date)
        comInsertTableSaldoAnterior.Parameters.Add(ParDateSaldoAnterior)
        ParDateSaldoAnterior.Value = dia

        ' A balance of exactly 1 is stored as NULL instead of 1. Any other value, including 0 or
        ' 1.01, is stored as given.
        If saldo = 1D Then
            Dim ParValueSaldoAnterior As New OleDb.OleDbParameter("parSaldoAnterior", OleDbType.Currency)
            ' este valor é inserido porque  considerando previamente zero ele serve para ser mudado através 
            ' do programa em passo adiante.
            comInsertTableSaldoAnterior.Parameters.Add(ParValueSaldoAnterior)
            ParValueSaldoAnterior.Value = DBNull.Value
        Else
            Dim ParValueSaldoAnterior As New OleDb.OleDbParameter("parSaldoAnterior", OleDbType.Currency)
            comInsertTableSaldoAnterior.Parameters.Add(ParValueSaldoAnterior)
            ParValueSaldoAnterior.Value = saldo
        End If
        '   SaldoAtual evolui no tempo do Dia 1 até Dia 28 - 30 - 31 ele é na realidade current. Ele vira Saldo Anterior.
        Dim intRowsInsertedSaldoAnterior As Integer = 0
        Try
            myConexao.Open()
            intRowsInsertedSaldoAnterior = comInsertTableSaldoAnterior.ExecuteNonQuery()
            ' A call that raises nothing but reports zero inserted rows is also treated as a
            ' failure.
            If intRowsInsertedSaldoAnterior <= 0 Then
                MsgBox("Não foi possível incluir registro na table SaldoAnterior. Acesso negado ao banco de dados.", MsgBoxStyle.Information, "Erro ao incluir saldo anterior...")
                Return False
            End If
        Catch ex As Exception
            MsgBox("Não foi possível incluir registro na table SaldoAnterior. Acesso negado ao banco de dados.", MsgBoxStyle.Information, "Erro ao incluir saldo anterior...")
            Return False
        Finally
            myConexao.Close()
            Cursor.Current = Cursors.Default
        End Try
#End Region
        Return True
    End Function
    ''' <summary>
    ''' Lists the database's SaldoAnterior tables whose names end in four digits, sorted ascending.
    ''' The four-element restriction array stands for catalog, schema, table name and table type,
    ''' and only the type slot is filled. If opening the connection or reading the schema fails, an
    ''' empty list is returned instead of raising.
    ''' </summary>
    Public Function GetTablesSaldoAnterior() As ArrayList
        Dim myTable As DataTable = Nothing
        Dim arrFirebirdTablesSaldoAnterior As New ArrayList
        arrFirebirdTablesSaldoAnterior.Clear()
        Try
            myConexaoF.Open()
            ' necessita de uma matriz de 4 elementos
            ' de acordo com a exigencia
            Dim Restrictions(3) As String
            Restrictions(3) = "Table"
            myTable = myConexaoF.GetSchema("Tables", Restrictions)
        Catch ex As Exception
            Return arrFirebirdTablesSaldoAnterior
        Finally
            myConexaoF.Close()
        End Try
        ' determinar um maximo de table 
        Dim intCount As Integer = myTable.Rows.Count - 1

        Dim j As Integer
        For j = 0 To intCount
            'le todas as tabelas
            Dim strTabelasNome As String = myTable.Rows(j)(2).ToString
            If strTabelasNome Like "SaldoAnterior####" Then
                arrFirebirdTablesSaldoAnterior.Add(strTabelasNome)
            End If
        Next
        ' The year suffix has a fixed width, so string order is year order: SaldoAnterior2022
        ' sorts before SaldoAnterior2023.
        arrFirebirdTablesSaldoAnterior.Sort()

        Return arrFirebirdTablesSaldoAnterior
    End Function

    ''' <summary>
    ''' Rebuilds running balances in dSetSaldo row order, starting from decSaldoAnterior. For each
    ''' row, the dSetES rows with the same IdSaldo are summed: type "T" adds column 4 as an entry,
    ''' and any other type subtracts it as an exit. For example, a start of 100, with entries of 50
    ''' and exits of 20 on day 1, gives 130. Day 2 with no movement stays at 130. The loop stops
    ''' after the row whose IdSaldo equals lastIdSaldo, and it runs through all rows if that id is
    ''' absent.
    ''' </summary>
    Private Sub UpdateSaldos_Em_dSetSaldo(ByVal lastIdSaldo As Integer)
        Dim currSaldo As Decimal = decSaldoAnterior ' aqui nós temos o saldo anterior 
        Dim intCountSaldo As Integer = dSetSaldo.Tables(0).Rows.Count

        Dim intLinhaSaldo As Integer
        Dim j As Integer = 0
        For j = 0 To intCountSaldo - 1
            ' relembrando  a primeira linha do dSetSaldo deve ter o saldo anterior 
            Dim intIdSaldoDT As Integer = Convert.ToInt32(dSetSaldo.Tables(0).Rows(j).Item(0))
            Dim strFilterDT As String = "IdSaldo = " & intIdSaldoDT
            Dim rowsES() As DataRow = dSetES.Tables(0).Select(strFilterDT)
            ' A Decimal set to Nothing starts at 0.
            Dim ttlEntrada As Decimal = Nothing
            Dim ttlSaida As Decimal = Nothing
            Dim strTipoES As String
            Dim i As Integer = 0
            For i = 0 To rowsES.Length - 1
                strTipoES = Convert.ToString(rowsES(i)(5))
                If strTipoES = "T" Then
                    Dim newEntrada As Decimal
                    Try
                        ' A value that cannot be converted, such as DBNull, counts as 0 instead of
                        ' stopping the total.
                        newEntrada = Convert.ToDecimal(rowsES(i)(4))
                    Catch ex As Exception
                        newEntrada = Nothing
                    End Try
                    ttlEntrada = ttlEntrada + newEntrada
                Else
                    Dim newSaida As Decimal
                    Try
                        newSaida = Convert.ToDecimal(rowsES(i)(4))
                    Catch ex As Exception
                        newSaida = Nothing
                    End Try
                    ttlSaida = ttlSaida + newSaida
                End If
            Next
            Dim totalSaldo As Decimal = currSaldo + ttlEntrada - ttlSaida
            currSaldo = totalSaldo
            dSetSaldo.Tables(0).Rows(j).Item(2) = totalSaldo ' updated dSetSaldo.

            ' Only days with movement get the default "Movimento diário" label, and only when
            ' their history is blank.
            If ttlEntrada = 0D And ttlSaida = 0D Then

            Else
                Dim strHistorico As String = Convert.ToString(dSetSaldo.Tables(0).Rows(j).Item(3))
                If Trim(strHistorico) = String.Empty Then
                    dSetSaldo.Tables(0).Rows(j).Item(3) = "Movimento diário"
                End If

            End If
            intLinhaSaldo = j
            If intIdSaldoDT = lastIdSaldo Then
                Exit For

            End If
        Next

        ' The year is read from the Saldo name after the five-character "Saldo" prefix.
        Dim strAnoSaldoCurrent As String = strSaldoVersao.Substring(5, 4)
        Dim intAnoSaldoCurrent As Integer = Convert.ToInt32(strAnoSaldoCurrent)
        Dim strCurrentLimit As String = VerificarAnoCurrent_AnoLastDay(intAnoSaldoCurrent)

        ' When the helper returns "menor", the rows after the last processed one carry the final
        ' balance forward. For any other result those rows are set to NULL, so they show no
        ' balance.
        If strCurrentLimit = "menor" Then
            For j = intLinhaSaldo + 1 To intCountSaldo - 1
                dSetSaldo.Tables(0).Rows(j).Item(2) = currSaldo
            Next
        Else
            For j = intLinhaSaldo + 1 To intCountSaldo - 1
                dSetSaldo.Tables(0).Rows(j).Item(2) = System.DBNull.Value
            Next
        End If

    End Sub
    ''' <summary>
    ''' Sets the balance column of every row to NULL. Rows that were unchanged become Modified, so a
    ''' later adapter Update writes the NULLs back.
    ''' </summary>
    Private Sub UpdateSaldosNull_dSetSaldo()
        Dim lngCount As Integer
        lngCount = dSetSaldo.Tables(0).Rows.Count
        Dim i As Integer = 0
        For i = 0 To lngCount - 1
            dSetSaldo.Tables(0).Rows(i).Item(2) = System.DBNull.Value
        Next
    End Sub
    ''' <summary>
    ''' Sets only the adapter's InsertCommand, with each parameter mapped to a DataTable column, and
    ''' then runs Update. Added rows are inserted and IdSaldo is left for the database to assign.
    ''' Modified or deleted rows use whatever commands the shared objAdaptadorF already holds.
    ''' </summary>
    Private Sub InsertSaldo_com_dSetSaldo()
        ' criar comando Insert para as tres colunas source column
        Dim strCMDInsertSaldo As String = "INSERT INTO "
        strCMDInsertSaldo &= strSaldoVersao
        strCMDInsertSaldo &= " (DiaSaldoAtual, SaldoAtual, Historico) VALUES (@DiaSaldoAtual, @SaldoAtual,@Historico)"
        objAdaptadorF.InsertCommand = New FbCommand(strCMDInsertSaldo, myConexaoF)

        Dim paraDate As FbParameter = objAdaptadorF.InsertCommand.Parameters.Add("@DiaSaldoAtual", FbDbType.Date)
        paraDate.SourceColumn = "DiaSaldoAtual"

        Dim paraSaldoAtual As FbParameter = objAdaptadorF.InsertCommand.Parameters.Add("@SaldoAtual", FbDbType.Numeric)
        paraSaldoAtual.SourceColumn = "SaldoAtual"

        ' This Add overload takes the name, type, size and source column in one call.
        objAdaptadorF.InsertCommand.Parameters.Add("@Historico", FbDbType.VarChar, 25, "Historico")

        'faz o INSERT e passa os valores nas rows do  dataset
        ' conhecido como update do adapter
        objAdaptadorF.Update(dSetSaldo.Tables(0))

    End Sub
    ''' <summary>
    ''' Sets both the UPDATE, keyed by IdSaldo, and the INSERT on the shared adapter. A single
    ''' Update call then writes Modified rows in place and inserts Added rows into the open year's
    ''' Saldo table. The history column is included because it may have been filled in by the
    ''' balance recomputation.
    ''' </summary>
    Private Sub UpdateSaldo_com_dSetSaldo()

        Dim strCmdInsert_LivroDados As String

        ' importante são 4 colunas - considerar que  o historico tb pode ter mudado
        '#################################################################
        ' Criar comando update
        Dim strCMDUpdateSaldo As String
        strCMDUpdateSaldo = "UPDATE "
        strCMDUpdateSaldo &= strSaldoVersao
        strCMDUpdateSaldo &= " SET DiaSaldoAtual=@DiaSaldoAtual, SaldoAtual=@SaldoAtual, Historico=@Historico " _
                             & " WHERE IdSaldo = @IdSaldo"

        objAdaptadorF.UpdateCommand = New FbCommand(strCMDUpdateSaldo, myConexaoF)

        Dim paraDia As FbParameter = objAdaptadorF.UpdateCommand.Parameters.Add("@DiaSaldoAtual", FbDbType.Date)
        paraDia.SourceColumn = "DiaSaldoAtual"

        Dim paraSaldo As FbParameter = objAdaptadorF.UpdateCommand.Parameters.Add("@SaldoAtual", FbDbType.Numeric)
        paraSaldo.SourceColumn = "SaldoAtual"

        objAdaptadorF.UpdateCommand.Parameters.Add("@Historico", FbDbType.VarChar, 25, "Historico")

        Dim paraIdSaldo As FbParameter
        paraIdSaldo = objAdaptadorF.UpdateCommand.Parameters.Add("@IdSaldo", FbDbType.Integer)
        ' The WHERE key comes from each row's own IdSaldo value, so every modified row updates
        ' only its matching record.
        paraIdSaldo.SourceColumn = "IdSaldo"
        '#################################################################
        ' Criar comando insert

        strCmdInsert_LivroDados = "INSERT INTO "
        strCmdInsert_LivroDados &= strSaldoVersao
        strCmdInsert_LivroDados &= " (DiaSaldoAtual, SaldoAtual, Historico) VALUES (@DiaSaldoAtual, @SaldoAtual,@Historico)"
        objAdaptadorF.InsertCommand = New FbCommand(strCmdInsert_LivroDados, myConexaoF)

        Dim paraDate As FbParameter = objAdaptadorF.InsertCommand.Parameters.Add("@DiaSaldoAtual", FbDbType.Date)
        paraDate.SourceColumn = "DiaSaldoAtual"

        Dim paraSaldoAtual As FbParameter = objAdaptadorF.InsertCommand.Parameters.Add("@SaldoAtual", FbDbType.Numeric)
        paraSaldoAtual.SourceColumn = "SaldoAtual"

        objAdaptadorF.InsertCommand.Parameters.Add("@Historico", FbDbType.VarChar, 25, "Historico")

        '###################################################################
        'Atualizar  dados 
        objAdaptadorF.Update(dSetSaldo.Tables(0))
    End Sub
    ''' <summary>
    ''' Deletes every entry or exit linked to IdSaldoX from the year's EntradaSaida table. A failure
    ''' is only shown in a message, and the caller gets no result back.
    ''' </summary>
    Private Sub ExcluirES_from_EntradaSaida(ByVal IdSaldoX As Long)
        Dim strCmdDelete As String = "Delete   FROM "
        strCmdDelete &= strEntradaSaidaVersao
        strCmdDelete &= " WHERE IdSaldo=@IdSaldo"

        Dim comDelete As New FbCommand(strCmdDelete, myConexaoF)
        comDelete.Parameters.Add("@IdSaldo", FbDbType.Integer).Value = IdSaldoX

        Dim lngCmdDel As Long
        Try
            myConexaoF.Open()
            lngCmdDel = comDelete.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox("Não foi possível excluir linha. Sem acesso ao banco de dados." & vbNewLine & _
                    "O sistema retornou-ExcluirESfromEntradaSaida-:  " & vbNewLine & ex.Message, MsgBoxStyle.Information, "Erro ao excluir...")

        Finally
            myConexaoF.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Searches column 0 of dSetLivroMes for IdSaldoX and selects the grid row at the same index,
    ''' which assumes the grid lists rows in dataset order. rowSelProgramaticamente is True only
    ''' while the selection and the detail refresh run. Exit For leaves i at the found index, so the
    ''' date labels read the same row that was selected.
    ''' </summary>
    Private Sub SelecionarLinhaGridLivro(ByVal IdSaldoX As Long)
        Dim lngCountLivro As Integer
        Dim lngIndexGridLivro As Integer
        lngCountLivro = dSetLivroMes.Tables(0).Rows.Count   ' Aqui posso ter 25 à 28 dias recuperados.
        ' localizando IdSaldoX
        Dim i As Integer = 0
        Dim lngIdSaldoLivro As Long
        For i = 0 To lngCountLivro - 1
            lngIdSaldoLivro = Convert.ToInt64(dSetLivroMes.Tables(0).Rows(i).Item(0))
            If lngIdSaldoLivro = IdSaldoX Then
                lngIndexGridLivro = i
                Exit For
            End If
        Next i
        rowSelProgramaticamente = True
        Me.dGridLivro.Rows(lngIndexGridLivro).Selected = True
        Me.lblDiaE.Text = Format(dSetLivroMes.Tables(0).Rows(i).Item(1), "dd/MM/yyyy")
        Me.lblDiaS.Text = Format(dSetLivroMes.Tables(0).Rows(i).Item(1), "dd/MM/yyyy")
        ' Este Sub muda de pagina para Saida como antes ele se encontrava e apresenta a ultima ES atual 
        DetalhesRowSelecionadaGridLivro()
        rowSelProgramaticamente = False
        cmbHistoricoS.Focus()
    End Sub

    ''' <summary>
    ''' Sums column 4 of the entry and exit tables and skips rows in the Deleted state, since
    ''' reading a deleted row's values throws. The totals are shown with two decimals and group
    ''' separators: 1234.5 becomes "1,234.50" in a culture that uses those separators.
    ''' </summary>
    Private Sub TotalizarES_dSet()
        Dim lngEntrada As Decimal
        Dim lngSaida As Decimal
        Dim indiceEntrada As Integer
        For indiceEntrada = 0 To dSetEntrada.Tables(0).Rows.Count - 1
            ' avaliar as linhas do dataset que indicam exclusão
            If dSetEntrada.Tables(0).Rows(indiceEntrada).RowState = DataRowState.Deleted Then

            Else
                lngEntrada = lngEntrada + Convert.ToDecimal(dSetEntrada.Tables(0).Rows(indiceEntrada).Item(4))
            End If
        Next
        Dim indiceSaida As Integer
        For indiceSaida = 0 To dSetSaida.Tables(0).Rows.Count - 1
            'avaliar as linhas do dataset que indicam exclusão
            If dSetSaida.Tables(0).Rows(indiceSaida).RowState = DataRowState.Deleted Then

            Else
                lngSaida = lngSaida + Convert.ToDecimal(dSetSaida.Tables(0).Rows(indiceSaida).Item(4))
            End If
        Next
        Me.lblTotalEntrada.Text = Format(lngEntrada, "###,###,##0.00")
        Me.lblTotalSaida.Text = Format(lngSaida, "###,###,##0.00")
    End Sub  ' Totalizar pagina aberta de lançamentos quando há entradas novas, edição ou alguma exclusão.
End Class
