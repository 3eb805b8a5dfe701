' Keeps a cash book in a Windows form. Months of daily book rows are loaded from a Firebird
' database. Each day's entries and exits are edited in memory and then written back.
' MostrarMesGridLivro fills the month grid. GridLivroRowSelecionada picks a day into intIdLivro.
' DetalhesRowSelecionadaGridLivro loads that day's entries (ES = 'T') and exits (ES = 'F') into
' dSetEntrada and dSetSaida. The save and delete buttons change only those tables, and
' btnAtualizarLC_Click writes them, recalculates balances and reloads the month. Combo indexes are
' tied to row order in dSetHistoricoE, dSetHistoricoS and dSetPessoa, so those tables must be
' filled before their combos are used. Option Compare Text makes every "=" between strings here
' ignore case.
Option Compare Text
Imports System.Data.OleDb
Imports FirebirdSql.Data.FirebirdClient 'FirebirdDB
Imports System.Drawing.Printing
Imports RichPrinter
Partial Public Class frmMainFlow
    Inherits System.Windows.Forms.Form

    '*******************************************************************************************

    Public Sub xOld_IncluirAnoFiscalOLD2(ByVal ano As Integer)
        ' Builds one row per calendar day of the given year in dSetSaldo and inserts them through
        ' dSetSaldoParaBdados, after an optional password check.
        Dim intresposta As Integer
        Dim intsenhaConf As Integer
        Dim intsenha As Integer
        Dim strsenhamaster As String
        Dim frmsenhas As frmSenhaCheck

        ' When VerificarSenhaExiste returns the fixed master value, the password dialog is
        ' skipped. Otherwise frmSenhaCheck is shown modally and its outcome is read afterwards
        ' from arrSenha.
        strsenhamaster = VerificarSenhaExiste()
        If strsenhamaster = "livrocaixamaster1" Then

        Else ' 2017
            frmsenhas = New frmSenhaCheck()
            frmsenhas.ShowDialog()
            ' The dialog leaves three values in arrSenha. Only the second one (index 1) decides
            ' anything here: any value other than 1 cancels the whole year creation.
            intresposta = Convert.ToInt32(arrSenha.GetValue(0))
            intsenha = Convert.ToInt32(arrSenha.GetValue(1))
            intsenhaConf = Convert.ToInt32(arrSenha.GetValue(2))
            If intsenha <> 1 Then
                Exit Sub
            End If
        End If

        ' Old rows are cleared so that the insert below sends only this year's days. The
        ' Tables.Count guard avoids indexing a dataset that has no table yet.
        If dSetSaldo.Tables.Count > 0 Then
            dSetSaldo.Tables(0).Clear()
        End If

        Dim intMes As Integer
        Dim intMesBissexto As Integer
        Dim intDiaMes As Integer
        Dim strDia As String
        Dim strMes As String
        Dim strAno As String
        Dim rowInc As DataRow
        Dim y As DateTime

        For intMes = 0 To 11

            ' arrDiasDoMes is indexed 0 to 11, with January at 0. February (index 1) gets 29 days
            ' when ano Mod 4 is 0. For example, 2024 Mod 4 = 0 gives 29, while 2017 Mod 4 = 1
            ' keeps arrDiasDoMes(1).
            intDiaMes = arrDiasDoMes(intMes)
            intMesBissexto = ano Mod 4
            ' intMesBissexto será zero se ano é bissexto Operador Mod =resto da divisão inteira de 2017 por 4
            ' intMesBissexto=1 no ano 2017

            If intMes = 1 Then '  ==> Intervalo: se mês = 2
                If intMesBissexto = 0 Then
                    intDiaMes = 29

                End If
            End If
            For x = 0 To intDiaMes - 1
                strDia = Format$(x + 1, "0#")
                strMes = Format$(intMes + 1, "0#")
                strAno = Convert.ToString(ano)
                ' The text is built day first, so 5 March 2024 becomes "05/03/2024".
                ' Convert.ToDateTime parses it with the current culture, which must also read day
                ' before month for the date to come out right.
                y = Convert.ToDateTime(strDia & "/" & strMes & "/" & strAno)
                rowInc = dSetSaldo.Tables(0).NewRow
                ' Only column 1, the date, is set. Every other column keeps its default, so the
                ' insert sends nulls or defaults for balance and history.
                rowInc(1) = y
                dSetSaldo.Tables(0).Rows.Add(rowInc)
            Next
        Next
        ' Each new row is in the Added state, so the adapter insert writes all of them. Month 1 of
        ' the new year then becomes the selected period.
        dSetSaldoParaBdados()

        mesSelecionado = 1
        anoSelecionado = ano
    End Sub
    Public Sub IncluirAnoFiscalOLD(ByVal ano As Integer)
        ' Same day-by-day year generation as the routine above, but into dSetLivro, without a
        ' password check, and followed by a reload through PreencherDSetLivro.
        Dim intMes As Integer
        Dim intMesBissexto As Integer
        Dim intDiaMes As Integer
        Dim strDia As String
        Dim strMes As String
        Dim strAno As String
        Dim rowInc As DataRow
        Dim y As DateTime

        ' Unlike the version above, this guard reads Rows.Count directly, so it needs dSetLivro to
        ' already hold a table.
        If dSetLivro.Tables(0).Rows.Count > 0 Then
            dSetLivro.Tables(0).Clear()
        End If

        For intMes = 0 To 11

            intDiaMes = arrDiasDoMes(intMes)
            intMesBissexto = ano Mod 4
            ' intMesBissexto será zero se ano é bissexto Operador Mod =resto da divisão inteira de 2017 por 4
            ' intMesBissexto=1 no ano 2017

            If intMes = 1 Then '  ==> Intervalo: se mês = 2
                If intMesBissexto = 0 Then
                    intDiaMes = 29

                End If
            End If

            For x = 0 To intDiaMes - 1
                strDia = Format$(x + 1, "0#")
                strMes = Format$(intMes + 1, "0#")
                strAno = Convert.ToString(ano)
                y = Convert.ToDateTime(strDia & "/" & strMes & "/" & strAno)
                rowInc = dSetLivro.Tables(0).NewRow

                rowInc(1) = y

                dSetLivro.Tables(0).Rows.Add(rowInc)
            Next

        Next

        ' Write first, then reload, so dSetLivro reflects what the database now holds after the
        ' insert.
        dSetLivroParaBdados()
        PreencherDSetLivro()

        mesSelecionado = 1
        anoSelecionado = ano

    End Sub

    'INSERT INTO Saldo   ( DiaSaldoAtual, SaldoAtual, Historico) VALUES (parDiaSaldoAtual, parSaldoAtual, parHistorico)
    Public Sub dSetSaldoParaBdados()
        ' The table name comes from strSaldoVersao and is joined into the SQL text. Only the
        ' values travel as parameters.
        Dim cadastro As String
        cadastro = "INSERT INTO "
        cadastro = cadastro & strSaldoVersao
        cadastro = cadastro & "  ( DiaSaldoAtual, SaldoAtual, Historico) VALUES (parDiaSaldoAtual, parSaldoAtual, parHistorico)"
        ' OleDb binds parameters by position. The names inside VALUES are placeholders only, so
        ' the three Add calls below must stay in the same order as the column list.
        objAdaptador.InsertCommand = New OleDbCommand(cadastro, myConexao)

        Dim objParDiaSaldoAtual As OleDbParameter
        objParDiaSaldoAtual = objAdaptador.InsertCommand.Parameters.Add("parDiaSaldoAtual", OleDbType.Date)
        objParDiaSaldoAtual.SourceColumn = "DiaSaldoAtual"

        Dim objParSaldoAtual As OleDbParameter
        objParSaldoAtual = objAdaptador.InsertCommand.Parameters.Add("parSaldoAtual", OleDbType.Double)
        objParSaldoAtual.SourceColumn = "SaldoAtual"

        Dim objParHistorico As OleDbParameter
        ' Historico is sent as VarChar of size 25 and takes its value from the Historico column of
        ' each row.
        objParHistorico = objAdaptador.InsertCommand.Parameters.Add("parHistorico", OleDbType.VarChar, 25, "Historico")

        ' Update runs InsertCommand once for each row of dSetSaldo whose RowState is Added, and
        ' then marks those rows unchanged.
        objAdaptador.Update(dSetSaldo.Tables(0)) '09/08/2017
    End Sub
    ' INSERT INTO Livro  ( Dia, Historico, Entrada, Saida, Saldo) VALUES (parDia, parHistorico, parEntrada, parSaida, parSaldo)
    Public Sub dSetLivroParaBdados()

        Dim cadastro As String

        ' Same pattern as dSetSaldoParaBdados for the book table named by strLivroVersao. It has
        ' five positional parameters, so the Add order below must match Dia, Historico, Entrada,
        ' Saida, Saldo.
        cadastro = "INSERT INTO "
        cadastro = cadastro & strLivroVersao
        cadastro = cadastro & "  ( Dia, Historico, Entrada, Saida, Saldo) VALUES (parDia, parHistorico, parEntrada, parSaida, parSaldo)"
        objAdaptador.InsertCommand = New OleDbCommand(cadastro, myConexao)

        Dim objParDia As OleDbParameter
        objParDia = objAdaptador.InsertCommand.Parameters.Add("parDia", OleDbType.Date)
        objParDia.SourceColumn = "dia"

        Dim objParHistorico As OleDbParameter
        objParHistorico = objAdaptador.InsertCommand.Parameters.Add("parHistorico", OleDbType.Char, 25, "historico")

        Dim objParEntrada As OleDbParameter
        objParEntrada = objAdaptador.InsertCommand.Parameters.Add("parEntrada", OleDbType.Double)
        objParEntrada.SourceColumn = "Entrada"

        Dim objParSaida As OleDbParameter
        objParSaida = objAdaptador.InsertCommand.Parameters.Add("parSaida", OleDbType.Double)
        objParSaida.SourceColumn = "Saida"

        Dim objParSaldo As OleDbParameter
        objParSaldo = objAdaptador.InsertCommand.Parameters.Add("parSaldo", OleDbType.Double)
        objParSaldo.SourceColumn = "Saldo"

        ' Only Added rows produce inserts. Afterwards livroVazio is set to False, so the book
        ' counts as holding rows.
        objAdaptador.Update(dSetLivro.Tables(0)) '09/08/2017
        livroVazio = False

    End Sub
    '********************************************************************************************************************
    Public Sub MostrarMesGridLivro(ByVal mes As Integer, ByVal ano As Integer)
        ' cmbMes.SelectedIndex is set straight to the month number, so the combo's item order must
        ' line up with month numbers.
        lblAno.Text = CStr(ano)
        cmbMes.SelectedIndex = mes
        Dim dataInicio As String

        ' Whole tables are dropped, not just their rows. Fill then recreates "livro" and
        ' "livroMes" with the columns of the query below.
        If dSetLivro.Tables.Count > 0 Then
            dSetLivro.Tables.Clear()
        End If

        If dSetLivroMes.Tables.Count > 0 Then
            dSetLivroMes.Tables.Clear()
        End If

        Try
            myConexaoF.Open()
            Dim sqlstringF As String
            Dim comandSQLF As FbCommand
            sqlstringF = String.Empty
            ' The inner query joins each day row (S) to its entry and exit rows and splits ValorES
            ' into colEntrada (ES = 'T') or colSaida (ES = 'F'). The outer query sums them per
            ' day. For a day with entries 50 and 50 and an exit of 30, the inner grouping yields
            ' 100 and 30, so Entrada = 100 and Saida = 30. The LEFT JOIN keeps days with no
            ' movement, and those get null Entrada and Saida.
            sqlstringF = "SELECT IdSaldo, DiaSaldoAtual, Historico, " &
                            "sum(colEntrada) AS Entrada, " &
                            "sum(colSaida) AS Saida, SaldoAtual " &
                        "FROM " &
                            "(SELECT S.IdSaldo, S.DiaSaldoAtual, S.Historico," &
                            " SUM(CASE WHEN (Ent.ES='T') Then Ent.ValorES ELSE null END) AS colEntrada," &
                            " SUM(CASE WHEN Ent.ES='F' THEN Ent.ValorES ELSE null END) AS colSaida, " &
                            "S.SaldoAtual FROM "
            sqlstringF = sqlstringF & strLivroVersao
            sqlstringF = sqlstringF & " AS S LEFT JOIN "
            ' Both table names are joined into the SQL text. Year and month travel as integer
            ' parameters.
            sqlstringF = sqlstringF & strEntradaSaidaVersao
            sqlstringF = sqlstringF & " AS Ent" &
                            " ON S.IdSaldo=Ent.IdSaldo" &
                            " WHERE Extract(year from S.DiaSaldoAtual)=@Ano" &
                            " And Extract (Month From S.DiaSaldoAtual)=@Mes" &
                            " GROUP BY S.IdSaldo, S.DiaSaldoAtual, S.Historico, S.SaldoAtual," &
                            " CASE WHEN (Ent.ES='T') Then Ent.ValorES END," &
                            " CASE WHEN Ent.ES='F' THEN Ent.ValorES END" &
                            " ORDER BY S.DiaSaldoAtual) " &
                            " AS TodasES " &
                        " GROUP BY IdSaldo, DiaSaldoAtual, Historico, SaldoAtual"

            comandSQLF = New FbCommand(sqlstringF, myConexaoF) 'FirebirdDB

            comandSQLF.Parameters.Add(
                "@Ano", FbDbType.Integer).Value = ano
            comandSQLF.Parameters.Add(
                "@Mes", FbDbType.Integer).Value = mes
            objAdaptadorF.SelectCommand = comandSQLF

            ' The same query fills two datasets. dSetLivro and dSetLivroMes end up with identical
            ' results, and the grid is bound to dSetLivroMes.
            objAdaptadorF.Fill(dSetLivro, "livro")
            objAdaptadorF.Fill(dSetLivroMes, "livroMes")

        Catch ex As Exception
            MsgBox("Banco de dados com problemas." & Chr(13) & Chr(10) &
                   ex.Message, MsgBoxStyle.Critical, "ERRO ao acessar banco de dados")
            ' On a database error the month view is left as it was. The Finally block still closes
            ' the connection before the exit.
            Exit Sub
        Finally
            myConexaoF.Close()

        End Try

        PreencherGridLivro_com_dSetLivroMes()
        FormatarSaldoEm_dGridLivro()

        ' Month and year are not zero padded, so March 2024 gives "01/3/2024". This string is what
        ' GetSaldoAnterior receives.
        dataInicio = "01/" & CStr(mes) & "/" & CStr(ano)

        Dim boolsaldosConf As Boolean
        boolsaldosConf = GetSaldoAnterior(dataInicio)

        ' When there is no previous balance, the labels and the entry and exit panels are not
        ' reset and no totals are computed.
        If boolsaldosConf = False Then ' Sem saldo anterior
            Exit Sub
        Else
            ' dteDiaAnterior and decSaldoAnterior are read right after GetSaldoAnterior returns
            ' True.
            lblDiaSAnterior.Text = Format(dteDiaAnterior, "dd/MM/yyyy")
            lblSaldoMensalAnterior.Text = Format(decSaldoAnterior, "###,###,##0.00")

            ' The edit panels and buttons go back to a neutral state until a day row is chosen in
            ' the grid.
            LimparInterfaceEntradaSaida()

            pnlEditarE.Enabled = False
            pnlEditarS.Enabled = False

            txtHistoricoLivro.Text = "Movimento diário"
            pnlHistoricoLivro.Enabled = False

            btnZerarLinha.Enabled = False  ' 20170802
            btnAtualizarLC.Enabled = False
            TotalizarGridLivro()
            DesselecionarGridLivro()

        End If
    End Sub
    '********************************************************************************************************************
    ' Formatar cor dos números negativos no local de Saldo. dGridView
    ' dSetLivroMes
    Private Sub FormatarSaldoEm_dGridLivro()
        ' Column 5 is SaldoAtual in the month query's column order: IdSaldo, DiaSaldoAtual,
        ' Historico, Entrada, Saida, SaldoAtual.
        Dim introws As Integer
        Dim decNumero As Decimal
        Dim i As Integer
        introws = dSetLivroMes.Tables.Count
        If introws <= 0 Then
            Exit Sub
        Else
            introws = dSetLivroMes.Tables(0).Rows.Count
            ' Table row i is painted through grid row i. This relies on the grid showing
            ' dSetLivroMes rows in table order, unsorted.
            For i = 0 To introws - 1
                ' Null balances are skipped. Only values below zero turn dark red, so a balance of
                ' -10,00 is colored and a balance of 0 is not.
                If dSetLivroMes.Tables(0).Rows(i)(5) Is DBNull.Value Then
                    Continue For
                Else
                    If dSetLivroMes.Tables(0).Rows(i)(5) Is Nothing Then
                        Continue For
                    Else
                        '14/03/2016 With 3 commas
                        decNumero = Convert.ToDecimal(dSetLivroMes.Tables(0).Rows(i)(5))
                        If decNumero < 0 Then
                            dGridLivro.Rows(i).Cells(5).Style.ForeColor = Color.DarkRed
                        End If
                    End If
                End If
            Next
        End If
    End Sub
    Public Sub PreencherGridLivro_com_dSetLivroMes()
        Dim iExisteLivro As Integer
        iExisteLivro = dSetLivroMes.Tables.Count

        ' dSetLivroMes must already hold a table, which MostrarMesGridLivro provides through Fill.
        dGridLivro.DataSource = dSetLivroMes.Tables(0)
        ConfigurarGridLivro()
    End Sub

    Private Sub tstPropriedade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstPropriedade.Click

        PropriedadesDoLivro()
    End Sub

    Private Sub PropriedadesDoLivro()
        'Desc: propriedades do livro aberto
        If String.IsNullOrEmpty(strSaldoVersao) Then Return
        ' Nothing opens while strSaldoVersao is null or empty.
        frmPropriedades.ShowDialog()
    End Sub

    Private Sub PreencherComboPessoa()
        'Desc: clientes na ordem de dSetPessoa, SelectedIndex = row
        cmbPessoaE.Items.Clear()
        cmbPessoaS.Items.Clear()
        If dSetPessoa.Tables.Count <= 0 Then Return
        For Each rowPessoa As DataRow In dSetPessoa.Tables(0).Rows
            cmbPessoaE.Items.Add(Convert.ToString(rowPessoa.Item(1)))
            cmbPessoaS.Items.Add(Convert.ToString(rowPessoa.Item(1)))
        Next
        cmbPessoaE.SelectedIndex = -1
        cmbPessoaS.SelectedIndex = -1
    End Sub

    Private Sub LimparPnlS()
        lblDiaS.Text = " "
        txtHistoricoSC.Text = ""
        ' The value text and total use a comma as the decimal separator, as the other fields of
        ' this form do.
        txtValorS.Text = "0,00"

        lblTotalSaida.Text = "0,00"

        ' Only the rows are cleared, so the exit table keeps its columns and grid binding.
        If dSetSaida.Tables.Count > 0 Then
            If dSetSaida.Tables(0).Rows.Count > 0 Then
                dSetSaida.Tables(0).Rows.Clear()
            End If
        End If

    End Sub
    '*****************************************************************************************
    Private Sub GridLivroRowSelecionada()
        Dim intIndexRowSel As Integer

        ' rowSelProgramaticamente lets code move the grid selection without running this
        ' day-loading logic.
        If rowSelProgramaticamente Then
            Exit Sub
        Else


            If dGridLivro.CurrentRow Is Nothing Then Exit Sub
            intIndexRowSel = dGridLivro.CurrentRow.Index

            ' indexGridLivro keeps the grid row for btnAtualizarLC_Click, which passes it to
            ' UpdateHistoricoDoLivro.
            indexGridLivro = dGridLivro.CurrentRow.Index

            ' Save in Variavel.
            ' DataGridView(TableLayoutPanel).Rows(RowNumber).Cells(ColumnNumber).Value
            If dGridLivro.Rows(intIndexRowSel).Cells("DiaSaldoAtual") Is Nothing Then
            Else
                diaSelGridLivro = CDate(dGridLivro.Rows(intIndexRowSel).Cells("DiaSaldoAtual").Value)
                ' Days after the current moment cannot be edited. dataInvalida is raised, the
                ' entry and exit tab is disabled, and intIdLivro and the history are left
                ' unchanged.
                If diaSelGridLivro > Now Then
                    Dim strDiaSelGridLivro As String
                    strDiaSelGridLivro = Format$(diaSelGridLivro, "dd/MM/yyyy")
                    MsgBox("Data inválida: " & strDiaSelGridLivro & Chr(13) & Chr(10) &
                           "Dia posterior a hoje.", vbInformation, "Data inválida...")
                    dataInvalida = True
                    LimparInterfaceEntradaSaida()
                    btnZerarLinha.Enabled = False
                    tabES.Enabled = False
                    Exit Sub
                Else
                    lblDiaE.Text = Format(diaSelGridLivro, "dd/MM/yyyy")
                    lblDiaS.Text = Format(diaSelGridLivro, "dd/MM/yyyy")
                End If
            End If

            'Histórico de cada linha selecionada
            If System.DBNull.Value.Equals(dGridLivro.Rows(intIndexRowSel).Cells("IdSaldo").Value) Then
                ' A day row without IdSaldo cannot be tied to any entries or exits. That case is
                ' mapped to -1 here.
                intIdLivro = -1
            ElseIf dGridLivro.Rows(intIndexRowSel).Cells("IdSaldo") Is Nothing Then
                intIdLivro = -1
            Else
                intIdLivro = CLng(dGridLivro.Rows(intIndexRowSel).Cells("IdSaldo").Value)
            End If

            If intIdLivro = -1 Then
                ' End stops the whole application at once. No further form code runs.
                MsgBox("Erro inesperado(GridLivroRowSel:intIdLivro=-1). O programa será encerrado.", vbInformation, "Erro...")
                End
            End If

            '+++++++++++++++  Histórico GridView Livro +++++++++++++++++++++++
            If System.DBNull.Value.Equals(dGridLivro.Rows(intIndexRowSel).Cells("Historico").Value) Then
                ' Null, missing or blank history all fall back to "Movimento diário". Otherwise
                ' the trimmed text is shown.
                txtHistoricoLivro.Text = "Movimento diário"
            ElseIf dGridLivro.Rows(intIndexRowSel).Cells("Historico") Is Nothing Then
                txtHistoricoLivro.Text = "Movimento diário"
            Else
                Dim strChecarH As String

                strChecarH = Trim(Convert.ToString(dGridLivro.Rows(intIndexRowSel).Cells("Historico").Value))
                If Trim(strChecarH) = "" Then
                    txtHistoricoLivro.Text = "Movimento diário"
                Else
                    txtHistoricoLivro.Text = strChecarH
                End If

            End If
        End If
    End Sub

    '**********************************************************************************
    'Formatar os numeros na coluna pnl VALOR  dGridEntrada    dGridSaida
    Private Sub DetalhesRowSelecionadaGridLivro()
        Dim i As Integer
        Dim intRows As Integer
        Dim strChecar As String
        Dim vlrE As Decimal
        Dim vlrS As Decimal

        ' Loads the selected day's entries and exits, binds both grids, refills the history and
        ' person combos, resets the new-entry forms and totals the values.
        pnlES.Enabled = True

        '**************************************************
        'dSetEntrada = das Entradas do dia

        ' As tabelas são limpas, para não mostrar dados repetidos.
        If dSetEntrada.Tables.Count > 0 Then
            ' Tables are dropped so that Fill recreates "entrada" with the current table's
            ' columns, and rows from a previous day cannot remain.
            dSetEntrada.Tables.Clear()
        End If

        Try
            myConexaoF.Open() '09/08/2017 FirebirdDB
            Dim sqlstringF As String
            Dim comandSQLF As FbCommand 'FirebirdDB
            sqlstringF = String.Empty

            sqlstringF = "SELECT * FROM "
            sqlstringF = sqlstringF & strEntradaSaidaVersao
            sqlstringF = sqlstringF & " WHERE IdSaldo=@IdSaldo AND ES=@ES"

            comandSQLF = New FbCommand(sqlstringF, myConexaoF)
            ' intIdLivro must already be set by GridLivroRowSelecionada. 'T' selects entries, and
            ' the second query below uses 'F' for exits on the same table.
            comandSQLF.Parameters.Add(
                    "@IdSaldo", FbDbType.Integer).Value = intIdLivro
            comandSQLF.Parameters.Add(
                    "@ES", FbDbType.Char).Value = "T"

            objAdaptadorF.SelectCommand = comandSQLF

            objAdaptadorF.Fill(dSetEntrada, "entrada")

        Catch ex As Exception
            MsgBox("Banco de dados com problemas." & Chr(13) & Chr(10) &
                   ex.Message, MsgBoxStyle.Critical, "ERRO ao acessar banco de dados")
            ' On failure the grids stay bound to their previous tables, and the combos and totals
            ' are not refreshed.
            Exit Sub
        Finally
            myConexaoF.Close()  'FirebirdDB

        End Try

        '**************************************************
        'dSetSaida = das Saidas do dia

        If dSetSaida.Tables.Count > 0 Then
            dSetSaida.Tables.Clear()
        End If

        Try
            myConexaoF.Open()
            Dim sqlstringF As String
            Dim comandSQLF As FbCommand
            sqlstringF = String.Empty

            sqlstringF = "SELECT * FROM "
            sqlstringF = sqlstringF & strEntradaSaidaVersao
            sqlstringF = sqlstringF & " WHERE IdSaldo=@IdSaldo AND ES=@ES"

            comandSQLF = New FbCommand(sqlstringF, myConexaoF)

            comandSQLF.Parameters.Add(
                    "@IdSaldo", FbDbType.Integer).Value = intIdLivro
            comandSQLF.Parameters.Add(
                    "@ES", FbDbType.Char).Value = "F"
            objAdaptadorF.SelectCommand = comandSQLF

            objAdaptadorF.Fill(dSetSaida, "saida")


        Catch ex As Exception
            MsgBox("Banco de dados com problemas. -DetalhesRowSelecionadaGridLivro-" & Chr(13) & Chr(10) &
                   ex.Message, MsgBoxStyle.Critical, "ERRO ao acessar banco de dados")
            Exit Sub
        Finally
            myConexaoF.Close()

        End Try


        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

        dGridEntrada.DataSource = dSetEntrada.Tables(0)
        dGridSaida.DataSource = dSetSaida.Tables(0)
        ConfigurarGridES()

        'Camada de Negócio
        Preencher_dSetHistoricoE() 'Tabela cmbHistoricoE
        cmbHistoricoE.Items.Clear()
        'NÃo eh preciso split, pois o historicoC esta na outra coluna
        For i = 0 To dSetHistoricoE.Tables(0).Rows.Count - 1
            strChecar = Trim(Convert.ToString(dSetHistoricoE.Tables(0).Rows(i).Item(2)))

            cmbHistoricoE.Items.Add(strChecar)

        Next i

        '03/09/2016 Cmbs via SQL
        Preencher_dSetHistoricoS() 'Tabela cmbHistoricoS
        cmbHistoricoS.Items.Clear()

        For i = 0 To dSetHistoricoS.Tables(0).Rows.Count - 1
            strChecar = Trim(Convert.ToString(dSetHistoricoS.Tables(0).Rows(i).Item(2)))  'Particular Histórico Completo campo=2

            cmbHistoricoS.Items.Add(strChecar)

        Next i

        '20170328 cmbPessoa
        PreencherComboPessoa()
        tstPessoa.Enabled = True

        ' The exit form is reset before the entry form. Each one calls Focus, so the focus ends on
        ' cmbHistoricoE.
        ConfigurarNovaSaida()
        ConfigurarNovaEntrada()

        Dim numLinhas As Integer
        numLinhas = dSetEntrada.Tables(0).Rows.Count
        For i = 0 To numLinhas - 1
            ' Column 4 is ValorES, the one shown as VALOR. For entries of 100 and 50,5 the result
            ' is vlrE = 150,5. The totals start at zero, so a day with no rows shows 0,00.
            vlrE += Convert.ToDecimal(dSetEntrada.Tables(0).Rows(i).Item(4))
        Next
        numLinhas = dSetSaida.Tables(0).Rows.Count
        For i = 0 To numLinhas - 1
            vlrS += Convert.ToDecimal(dSetSaida.Tables(0).Rows(i).Item(4))
        Next

        lblTotalEntrada.Text = Format(vlrE, "###,###,##0.00")
        lblTotalSaida.Text = Format(vlrS, "###,###,##0.00")

    End Sub

    Private Sub ConfigurarGridES()
        ' One 7-point font built from the exit grid's family is used for the headers of both
        ' grids.
        Dim myFont As New Drawing.Font(dGridSaida.DefaultCellStyle.Font.FontFamily, 7, FontStyle.Regular)

        If dSetEntrada.Tables.Count <= 0 Then
        Else
            dGridEntrada.AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            '+++++++++++++IdLivro/Dia/Historico/HistoricoComp/Valor =0/1/2/3/4  corretos
            dGridEntrada.Columns(0).Visible = False
            dGridEntrada.Columns(1).Visible = False

            dGridEntrada.Columns(2).Visible = True
            dGridEntrada.Columns(3).Visible = True
            dGridEntrada.Columns(4).Visible = True

            dGridEntrada.Columns(5).Visible = False
            dGridEntrada.Columns(6).Visible = False
            dGridEntrada.Columns(7).Visible = False

            With dGridEntrada
                .ColumnHeadersDefaultCellStyle.Font = myFont
            End With

            With dGridEntrada.Columns(2)
                .HeaderText = "HISTÓRICO "
                ' Widths are fractions of the grid width. A 400-pixel grid gives 132, 160 and 88
                ' pixels.
                .Width = CInt(0.33 * dGridEntrada.Width)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft  '20160308
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft  '2015120
            End With
            With dGridEntrada.Columns(3)
                .HeaderText = "HISTÓR.COMPLEMENTAR"
                .Width = CInt(0.4 * dGridEntrada.Width)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            End With

            With dGridEntrada.Columns(4)
                .HeaderText = "VALOR"
                .Width = CInt(0.22 * dGridEntrada.Width)
                .DefaultCellStyle.Format = "###,###,##0.00"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight
            End With
            ' sem sort
            With dGridEntrada
                ' Header clicks cannot reorder the rows.
                .Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(4).SortMode = DataGridViewColumnSortMode.NotSortable
            End With
        End If

        If dSetSaida.Tables.Count <= 0 Then
            Exit Sub
        Else
            '+++++++++++++  Histórico GridView live +++++++++++++++++++++++

            dGridSaida.AlternatingRowsDefaultCellStyle.BackColor = Color.WhiteSmoke
            '+++++++++++++IdLivro/Dia/Historico/HistoricoComp/Valor =0/1/2/3/4  corretos
            dGridSaida.Columns(0).Visible = False
            dGridSaida.Columns(1).Visible = False

            dGridSaida.Columns(2).Visible = True
            dGridSaida.Columns(3).Visible = True
            dGridSaida.Columns(4).Visible = True

            dGridSaida.Columns(5).Visible = False
            dGridSaida.Columns(6).Visible = False
            dGridSaida.Columns(7).Visible = False

            With dGridSaida
                .ColumnHeadersDefaultCellStyle.Font = myFont
            End With

            With dGridSaida.Columns(2)
                .HeaderText = "HISTÓRICO "
                .Width = CInt(0.33 * dGridSaida.Width)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft  '20160308
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft  '2015120


            End With
            With dGridSaida.Columns(3)
                .HeaderText = "HISTÓR.COMPLEMENTAR"
                ' The exit complement column takes 43% instead of 40%, so a 400-pixel grid gives
                ' it 172 pixels.
                .Width = CInt(0.43 * dGridSaida.Width)
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleLeft

            End With
            With dGridSaida.Columns(4)
                .HeaderText = "VALOR"
                .Width = CInt(0.22 * dGridSaida.Width)
                .DefaultCellStyle.Format = "###,###,##0.00"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleRight

            End With
            ' sem sort
            With dGridSaida
                .Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable
                .Columns(4).SortMode = DataGridViewColumnSortMode.NotSortable
            End With

        End If

    End Sub

    Private Sub ConfigurarNovaEntrada()
        ' With novaEntrada True, the next btnSalvarE_Click adds a new row instead of editing the
        ' row at indexGridE.
        novaEntrada = True

        btnSalvarE.Enabled = False
        btnExcluirE.Enabled = False
        btnNovaE.Enabled = True

        txtHistoricoEC.Text = ""
        txtValorE.Text = "0,00"

        ' ClearSelection raises SelectionChanged. formLoading makes dGridEntrada_SelectionChanged
        ' ignore it, so the cleared form is not refilled from a row.
        formLoading = True
        dGridEntrada.ClearSelection()
        formLoading = False

        If cmbHistoricoE.Items.Count > 0 Then

            ' When the index actually changes, cmbHistoricoE_SelectedIndexChanged runs. It sets
            ' lblIdHistoricoE and turns btnSalvarE back on, even though it was disabled above.
            cmbHistoricoE.SelectedIndex = 0
        End If

        cmbHistoricoE.Focus()
        cmbPessoaE.SelectedIndex = -1
        txtCpfCnpjE.Text = ""
        ' intIdPessoa is shared by the entry and exit forms, so resetting either form clears it
        ' for both.
        intIdPessoa = -1

    End Sub
    '********************************************************************************************
    Private Sub ConfigurarNovaEntradaOLD()
        novaEntrada = True

        btnSalvarE.Enabled = True
        btnExcluirE.Enabled = False
        btnNovaE.Enabled = True

        txtHistoricoEC.Text = ""
        txtValorE.Text = "0,00"

        ' Entry summary tables are dropped only when the day has no entries.
        If dSetEntrada.Tables.Count > 0 Then '28/03/2016
            If dSetEntrada.Tables(0).Rows.Count > 0 Then
            Else
                If dSetResumoE.Tables.Count > 0 Then
                    dSetResumoE.Tables.Clear()
                End If
            End If
        End If
        If cmbHistoricoE.Items.Count > 0 Then

            cmbHistoricoE.SelectedIndex = 1

        End If
        cmbHistoricoE.Focus()
    End Sub
    '********************************************************************************************
    Private Sub ConfigurarNovaSaida()
        novaSaida = True

        btnSalvarS.Enabled = False
        btnExcluirS.Enabled = False
        btnNovaS.Enabled = True

        txtHistoricoSC.Text = ""
        txtValorS.Text = "0,00"

        formLoading = True
        dGridSaida.ClearSelection()
        formLoading = False

        ' The third history item is preselected only when it exists. With fewer items the
        ' selection is left as it was.
        If cmbHistoricoS.Items.Count >= 3 Then

            cmbHistoricoS.SelectedIndex = 2

        End If

        cmbHistoricoS.Focus()

        cmbPessoaS.SelectedIndex = -1
        txtCpfCnpjS.Text = ""
        intIdPessoa = -1

    End Sub
    '********************************************************************************************
    ' Entradas e Saídas do dia: editadas na memória, gravadas no livro com Atualizar LivroCaixa
    Private Sub btnNovaE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNovaE.Click
        ConfigurarNovaEntrada()
    End Sub

    Private Sub btnNovaS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNovaS.Click
        ConfigurarNovaSaida()
    End Sub

    Private Sub dGridEntrada_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGridEntrada.MouseDown
        ' Marks that the user clicked. SelectionChanged then consumes the flag, so code-driven
        ' selection changes do not load a row into the form.
        cliqueGridEntrada = True
    End Sub

    Private Sub dGridSaida_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles dGridSaida.MouseDown
        cliqueGridSaida = True
    End Sub

    Private Sub dGridEntrada_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dGridEntrada.SelectionChanged
        'Desc: só a linha clicada pelo usuário vai para a edição
        If formLoading Or Not cliqueGridEntrada Then Exit Sub
        If dGridEntrada.SelectedRows.Count = 0 Then Exit Sub
        cliqueGridEntrada = False
        ' DataBoundItem gives the real DataRow behind the grid row, whatever order the view shows.
        Dim rowE As DataRow = DirectCast(dGridEntrada.SelectedRows(0).DataBoundItem, DataRowView).Row

        ' Any SelectedIndexChanged raised by setting Text runs first. The next line then
        ' overwrites lblIdHistoricoE with the row's own IdHistorico.
        cmbHistoricoE.Text = Convert.ToString(rowE.Item("HistoricoES"))
        lblIdHistoricoE.Text = Convert.ToString(rowE.Item("IdHistorico"))
        txtHistoricoEC.Text = Convert.ToString(rowE.Item("HistoricoComplementar"))
        txtValorE.Text = Format(Convert.ToDecimal(rowE.Item("ValorES")), "###,###,##0.00")
        ' A null IdPessoa matches no dSetPessoa row, so the combo is left with no selection.
        cmbPessoaE.SelectedIndex = GetIndexPessoa(rowE.Item("IdPessoa"))

        ' From here, btnSalvarE edits the row at indexGridE and btnExcluirE deletes it.
        novaEntrada = False
        indexGridE = dGridEntrada.SelectedRows(0).Index
        btnExcluirE.Enabled = True
    End Sub

    Private Sub dGridSaida_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dGridSaida.SelectionChanged
        If formLoading Or Not cliqueGridSaida Then Exit Sub
        If dGridSaida.SelectedRows.Count = 0 Then Exit Sub
        cliqueGridSaida = False
        Dim rowS As DataRow = DirectCast(dGridSaida.SelectedRows(0).DataBoundItem, DataRowView).Row

        cmbHistoricoS.Text = Convert.ToString(rowS.Item("HistoricoES"))
        lblIdHistoricoS.Text = Convert.ToString(rowS.Item("IdHistorico"))
        txtHistoricoSC.Text = Convert.ToString(rowS.Item("HistoricoComplementar"))
        txtValorS.Text = Format(Convert.ToDecimal(rowS.Item("ValorES")), "###,###,##0.00")
        cmbPessoaS.SelectedIndex = GetIndexPessoa(rowS.Item("IdPessoa"))

        novaSaida = False
        indexGridS = dGridSaida.SelectedRows(0).Index
        btnExcluirS.Enabled = True
    End Sub

    ''' <summary>
    ''' Linear search over column 0 of dSetPessoa. The returned index is valid for both person
    ''' combos, because they were filled in the same row order.
    ''' </summary>
    Private Function GetIndexPessoa(ByVal idPessoa As Object) As Integer
        'Desc: linha de dSetPessoa (= SelectedIndex de cmbPessoa) do cliente; -1 sem cliente
        If dSetPessoa.Tables.Count <= 0 Then Return -1
        For i As Integer = 0 To dSetPessoa.Tables(0).Rows.Count - 1
            ' Equals on boxed values also compares type, so a boxed Int32 5 does not match an
            ' Int64 5.
            If dSetPessoa.Tables(0).Rows(i).Item(0).Equals(idPessoa) Then Return i
        Next
        Return -1
    End Function

    Private Sub cmbHistoricoE_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbHistoricoE.SelectedIndexChanged
        lblIdHistoricoE.Text = ""
        If cmbHistoricoE.SelectedIndex >= 0 Then
            ' Column 0 of the history row, the id, goes to the label that btnSalvarE_Click later
            ' stores as IdHistorico.
            lblIdHistoricoE.Text = Convert.ToString(dSetHistoricoE.Tables(0).Rows(cmbHistoricoE.SelectedIndex).Item(0))
        End If
        ' Any change of choice makes the form saveable again.
        btnSalvarE.Enabled = True
    End Sub

    Private Sub cmbHistoricoS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbHistoricoS.SelectedIndexChanged
        lblIdHistoricoS.Text = ""
        If cmbHistoricoS.SelectedIndex >= 0 Then
            lblIdHistoricoS.Text = Convert.ToString(dSetHistoricoS.Tables(0).Rows(cmbHistoricoS.SelectedIndex).Item(0))
        End If
        btnSalvarS.Enabled = True
    End Sub

    Private Sub cmbPessoaE_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPessoaE.SelectedIndexChanged
        lblIdPessoaE.Text = ""
        txtCpfCnpjE.Text = ""
        If cmbPessoaE.SelectedIndex >= 0 Then
            ' Column 0 is the id stored as IdPessoa. Column 3 fills the document field.
            lblIdPessoaE.Text = Convert.ToString(dSetPessoa.Tables(0).Rows(cmbPessoaE.SelectedIndex).Item(0))
            txtCpfCnpjE.Text = Convert.ToString(dSetPessoa.Tables(0).Rows(cmbPessoaE.SelectedIndex).Item(3))
        End If
        btnSalvarE.Enabled = True
    End Sub

    Private Sub cmbPessoaS_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPessoaS.SelectedIndexChanged
        lblIdPessoaS.Text = ""
        txtCpfCnpjS.Text = ""
        If cmbPessoaS.SelectedIndex >= 0 Then
            lblIdPessoaS.Text = Convert.ToString(dSetPessoa.Tables(0).Rows(cmbPessoaS.SelectedIndex).Item(0))
            txtCpfCnpjS.Text = Convert.ToString(dSetPessoa.Tables(0).Rows(cmbPessoaS.SelectedIndex).Item(3))
        End If
        btnSalvarS.Enabled = True
    End Sub

    Private Sub cmbPessoa_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbPessoaE.KeyPress, cmbPessoaS.KeyPress
        'Desc: lista de escolha: a tecla só leva a um cliente com essa inicial. Sob o Mono a lista já
        'moveu a escolha antes deste evento.
        Dim cmbPessoa As ComboBox = DirectCast(sender, ComboBox)
        ' If the current choice already starts with the typed character, the key goes to the
        ' normal list handling.
        If Convert.ToString(cmbPessoa.SelectedItem).StartsWith(e.KeyChar.ToString, StringComparison.CurrentCultureIgnoreCase) Then Exit Sub
        ' FindString returns the first item starting with the character, ignoring case. For
        ' example, typing "b" while "Ana" is chosen jumps to the first "B..." item. If none
        ' exists, the choice stays as it is, and the key is still consumed.
        Dim indice As Integer = cmbPessoa.FindString(e.KeyChar.ToString)
        If indice >= 0 Then cmbPessoa.SelectedIndex = indice
        e.Handled = True
    End Sub

    Private Sub picLimparCmbClienteE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picLimparCmbClienteE.Click
        cmbPessoaE.SelectedIndex = -1
        txtCpfCnpjE.Text = ""
        lblIdPessoaE.Text = ""
        ' The person is dropped from the form only. The stored row changes when the entry is saved
        ' again.
        intIdPessoa = -1
        btnSalvarE.Enabled = True
    End Sub

    Private Sub picLimparCmbClienteS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picLimparCmbClienteS.Click
        cmbPessoaS.SelectedIndex = -1
        txtCpfCnpjS.Text = ""
        lblIdPessoaS.Text = ""
        intIdPessoa = -1
        btnSalvarS.Enabled = True
    End Sub

    Private Sub btnSalvarE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalvarE.Click
        'Desc: salva a entrada editada na listagem; o livro muda com Atualizar LivroCaixa
        Dim valorE As Decimal = 0
        ' The value is parsed with the current culture, so "1.234,50" reads as 1234,5 under a
        ' comma-decimal culture. Text that fails to parse leaves 0, which the check below rejects.
        Decimal.TryParse(txtValorE.Text, valorE)
        If valorE <= 0 Or Trim(cmbHistoricoE.Text) = "" Then
            MsgBox("Entre com o histórico e o valor da entrada." & vbCrLf & "O valor deve ser maior que zero.", MsgBoxStyle.Information, "Preencher...")
            Exit Sub
        End If
        ' ValidarSalvarEdicao gets "E" for entries and can cancel the save.
        If Not ValidarSalvarEdicao("E") Then Exit Sub

        Dim rowE As DataRow
        If novaEntrada Then
            rowE = dSetEntrada.Tables(0).NewRow
        Else
            ' indexGridE comes from the last row the user clicked in
            ' dGridEntrada_SelectionChanged.
            rowE = DirectCast(dGridEntrada.Rows(indexGridE).DataBoundItem, DataRowView).Row
        End If
        rowE.Item("IdSaldo") = intIdLivro
        rowE.Item("HistoricoES") = Trim(cmbHistoricoE.Text)
        rowE.Item("HistoricoComplementar") = txtHistoricoEC.Text
        rowE.Item("ValorES") = valorE
        rowE.Item("ES") = "T"
        rowE.Item("IdPessoa") = DBNull.Value
        ' IdPessoa is set only when a person is chosen and its id label is numeric. Otherwise it
        ' stays null.
        If cmbPessoaE.SelectedIndex >= 0 And IsNumeric(lblIdPessoaE.Text) Then rowE.Item("IdPessoa") = CInt(lblIdPessoaE.Text)
        rowE.Item("IdHistorico") = DBNull.Value
        ' Under Option Compare Text the match ignores case. Typed history text that differs from
        ' the chosen list item keeps IdHistorico null.
        If Trim(cmbHistoricoE.Text) = Convert.ToString(cmbHistoricoE.SelectedItem) And IsNumeric(lblIdHistoricoE.Text) Then rowE.Item("IdHistorico") = CInt(lblIdHistoricoE.Text)
        ' An existing row was edited in place and is already in the table. Only new rows are
        ' added.
        If novaEntrada Then dSetEntrada.Tables(0).Rows.Add(rowE)

        ' Nothing is written to the database yet. btnAtualizarLC becomes available to send the
        ' changes.
        TotalizarES_dSet()
        btnAtualizarLC.Enabled = True
        ConfigurarNovaEntrada()
    End Sub

    Private Sub btnSalvarS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSalvarS.Click
        'Desc: salva a saída editada na listagem; o livro muda com Atualizar LivroCaixa
        Dim valorS As Decimal = 0
        ' Same parsing and checks as btnSalvarE_Click, applied to the exit fields.
        Decimal.TryParse(txtValorS.Text, valorS)
        If valorS <= 0 Or Trim(cmbHistoricoS.Text) = "" Then
            MsgBox("Entre com o histórico e o valor da saída." & vbCrLf & "O valor deve ser maior que zero.", MsgBoxStyle.Information, "Preencher...")
            Exit Sub
        End If
        If Not ValidarSalvarEdicao("S") Then Exit Sub

        Dim rowS As DataRow
        If novaSaida Then
            rowS = dSetSaida.Tables(0).NewRow
        Else
            rowS = DirectCast(dGridSaida.Rows(indexGridS).DataBoundItem, DataRowView).Row
        End If
        rowS.Item("IdSaldo") = intIdLivro
        rowS.Item("HistoricoES") = Trim(cmbHistoricoS.Text)
        rowS.Item("HistoricoComplementar") = txtHistoricoSC.Text
        rowS.Item("ValorES") = valorS
        rowS.Item("ES") = "F"
        rowS.Item("IdPessoa") = DBNull.Value
        If cmbPessoaS.SelectedIndex >= 0 And IsNumeric(lblIdPessoaS.Text) Then rowS.Item("IdPessoa") = CInt(lblIdPessoaS.Text)
        rowS.Item("IdHistorico") = DBNull.Value
        ' As with entries, IdHistorico is kept only when the typed text equals the chosen exit
        ' history item.
        If Trim(cmbHistoricoS.Text) = Convert.ToString(cmbHistoricoS.SelectedItem) And IsNumeric(lblIdHistoricoS.Text) Then rowS.Item("IdHistorico") = CInt(lblIdHistoricoS.Text)
        If novaSaida Then dSetSaida.Tables(0).Rows.Add(rowS)

        TotalizarES_dSet()
        btnAtualizarLC.Enabled = True
        ConfigurarNovaSaida()
    End Sub

    Private Sub btnExcluirE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcluirE.Click
        ' Delete marks the row as deleted, or removes it outright if it was never stored. A marked
        ' row stays in the table until the entry and exit update writes the change.
        DirectCast(dGridEntrada.Rows(indexGridE).DataBoundItem, DataRowView).Row.Delete()
        ' ESexcluida tells later code that a deletion is pending. btnAtualizarLC_Click clears it
        ' after writing.
        ESexcluida = True
        TotalizarES_dSet()
        btnAtualizarLC.Enabled = True
        ConfigurarNovaEntrada()
    End Sub

    Private Sub btnExcluirS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExcluirS.Click
        DirectCast(dGridSaida.Rows(indexGridS).DataBoundItem, DataRowView).Row.Delete()
        ESexcluida = True
        TotalizarES_dSet()
        btnAtualizarLC.Enabled = True
        ConfigurarNovaSaida()
    End Sub

    Private Sub btnAtualizarLC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAtualizarLC.Click
        'Desc: grava as entradas e saídas do dia e refaz os saldos do livro
        Cursor = Cursors.WaitCursor
        ' The day's history is written first, using the id and grid row saved when the day was
        ' selected.
        If HistoricoModificado Then UpdateHistoricoDoLivro(intIdLivro, indexGridLivro)
        ' OrElse stops at the first failure, so the exits are not written when the entries fail.
        ' The balances are also left untouched.
        If Not UpdateEntradaSaida_com_dSetEntrada() OrElse Not UpdateEntradaSaida_com_dSetSaida() Then
            Cursor = Cursors.Default
            Exit Sub
        End If

        ' Balances are recalculated only after both tables are stored, and
        ' UpdateSaldo_com_dSetSaldo runs only if that recalculation succeeds.
        If RecalcularTodosSaldos() = False Then
            Cursor = Cursors.Default
            Exit Sub
        End If
        UpdateSaldo_com_dSetSaldo()

        ' cliqueGridLivro is off during the reload, so grid events raised by it are not taken as
        ' user clicks.
        cliqueGridLivro = False
        MostrarMesGridLivro(mesSelecionado, anoSelecionado)
        cliqueGridLivro = True
        ' Reselects the same day by its IdSaldo, because the reload rebuilt the grid rows.
        SelecionarLinhaGridLivro(intIdLivro)

        ' The pending flags are cleared only after the whole chain succeeded. On a failed write
        ' they stay set for the next try.
        ESexcluida = False
        HistoricoModificado = False
        btnAtualizarLC.Enabled = False
        Cursor = Cursors.Default
    End Sub
End Class
